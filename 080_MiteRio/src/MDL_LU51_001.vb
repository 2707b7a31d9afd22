' Builds a per-terminal work table of the order lines that match the report criteria and then
' reads the cost data attached to those lines. FncMakeWkTbl_1 drives the build: it clears this
' terminal's rows, calls SubMakeJokenSql to fill the shared m_JokenSql filter, and inserts rows by
' order or by order line depending on m_Joken.Tyohyo. When a completion-date range is given, it
' also stamps MAX_URI_YMD and deletes rows outside that range. The GetJyuNo and GetData_*
' functions must run after that build, because each one joins WLU51_GENKA_1 filtered by
' gstrTanmatu and gstrKaiCd and loads one named table into the caller's DataSet. Every function
' starts at -255, returns 0 only on success, and reports failures through PO_ErrMsg instead of
' throwing.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports VB = Microsoft.VisualBasic


Module MDL_LU51_001
	'------------------------------------------------------------------------------------------------
	'   名称： 帳簿（原価計算表）出力
	'------------------------------------------------------------------------------------------------

	'===JOKEN===
	Structure Joken
        ''' <summary>
        ''' Chooses the report layout; the two line-unit values switch the queries from header-level
        ''' to line-level grouping, delivery-date filtering and completion-date stamping.
        ''' </summary>
        Dim Tyohyo As TyohyoSyu      '帳票
        ''' <summary>
        ''' The order-number bounds are trimmed and left-padded to 9 characters before use in every
        ''' query that filters on JYU_NO.
        ''' </summary>
        Dim JyuNoFr As String            '受注№FROM
        Dim JyuNoTo As String            '受注№TO
        Dim JyuYmdFr As String           '受注日FROM
        Dim JyuYmdTo As String           '受注日TO
        Dim TokskCd As String            '得意先コード
        Dim HinCd As String              '品名コード
        Dim JigyouCd As String           '事業所コード
        ''' <summary>
        ''' Not read by any of the query builders here.
        ''' </summary>
        Dim UriTiahi As Boolean         '売上税区分/税込
        ''' <summary>
        ''' Applied only when NouhinKanno is False in the by-order insert; the by-line insert always
        ''' applies it.
        ''' </summary>
        Dim NouhinStatus As NohinStatus '納品状態
        ''' <summary>
        ''' When True, the by-order insert keeps only orders whose lines are all shipped, and
        ''' completion-date stamping runs per order instead of per line.
        ''' </summary>
        Dim NouhinKanno As Boolean      '納品完納状態
        Dim TokTanCd As String          '得意先担当者コード
        Dim TokBnrCd1 As String         '得意先分類コード１
        ''' <summary>
        ''' Giving either bound of this completion-date range triggers the MAX_URI_YMD stamping and
        ''' the out-of-range delete in FncMakeWkTbl_1.
        ''' </summary>
        Dim SumiYmdFr As String           '完納日FROM
        Dim SumiYmdTo As String           '完納日TO
        Dim NoukiYmdFr As String        '納期日FROM
        Dim NoukiYmdTo As String        '納期日TO
        Dim TokskKbn1 As String         '得意先区分１
        Dim TokskKbn2 As String         '得意先区分２
        Dim TokskKbn3 As String         '得意先区分３
        Dim TokskKbn4 As String         '得意先区分４
        Dim TokskKbn5 As String         '得意先区分５
        Dim HinBnrCd1 As String         '品名分類コード１
        Dim HinBnrCd2 As String         '品名分類コード２
        Dim HinBnrCd3 As String         '品名分類コード３
        Dim HinBnrCd4 As String         '品名分類コード４
        Dim HinBnrCd5 As String         '品名分類コード５
        Dim HinBnrCd6 As String         '品名分類コード６

        ''' <summary>
        ''' Resets every criterion to "no filter": an empty string means the matching WHERE fragment
        ''' is skipped. The exception is the office code, which may be preset as described below.
        ''' </summary>
        Sub Initialize()
            Tyohyo = TyohyoSyu.JyuNoGokei
            JyuNoFr = ""
            JyuNoTo = ""
            JyuYmdFr = ""
            JyuYmdTo = ""
            TokskCd = ""
            HinCd = ""
            '2015/05/26
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            UriTiahi = False
            NouhinStatus = NohinStatus.All
            NouhinKanno = False
            TokTanCd = ""
            TokBnrCd1 = ""
            SumiYmdFr = ""
            SumiYmdTo = ""
            NoukiYmdFr = ""
            NoukiYmdTo = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            HinBnrCd4 = ""
            HinBnrCd5 = ""
            HinBnrCd6 = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Shared filter text written by SubMakeJokenSql and appended after WHERE by both insert
    ''' functions. Every fragment ends in "AND ", so the consuming query must append a closing
    ''' condition after it.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder
#Region "グローバル列挙体"
    ''' <summary>
    ''' All adds no shipment filter, Zan selects lines not fully shipped, and Sumi selects lines
    ''' whose SYUKKA_FL is 1.
    ''' </summary>
    Public Enum NohinStatus
        All
        Zan
        Sumi
    End Enum
    ''' <summary>
    ''' The first two values work per order and the last two per order line.
    ''' </summary>
    Public Enum TyohyoSyu
        JyuNoGokei      '受注№順　合計
        JyuNoMeisai     '受注№順　明細
        JyuLineNoGokei '受注明細行№単位　合計
        JyuLineNoMeisai '受注明細行№単位　明細
    End Enum
#End Region

#Region "データの取得"
    '=================================================================================
    '   機能：ワークから受注Noを取得する
    '   備考：
    '=================================================================================
    Function GetJyuNo(ByRef PO_ds As DataSet, _
                 ByRef PO_ErrMsg As String) As Integer
        ' Returns one row per order (or per order line in line modes) from the work table,
        ' decorated with the order date, customer short name and person-in-charge name, in table
        ' "JYU_NO".
        Dim sbSql As New System.Text.StringBuilder

        GetJyuNo = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("SELECT DISTINCT ")
            sbSql.AppendLine(" WK.JDATA_NO, ")
            sbSql.AppendLine(" WK.JYU_NO, ")
            ' In order-number modes, the constant 0 and '' make DISTINCT collapse all line rows of
            ' one order into a single row. For example, an order with three lines in the work
            ' table yields one row.
            If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Then
                sbSql.AppendLine(" WK.LINE_NO, ")
                sbSql.AppendLine(" WK.HIN_NM1, ")
            Else
                sbSql.AppendLine(" 0 AS LINE_NO, ")
                sbSql.AppendLine(" '' AS HIN_NM1, ")
            End If
            sbSql.AppendLine(" H.DEN_YMD, ")
            sbSql.AppendLine(" TK.TOKSK_RM, ")
            ' A LEFT JOIN to the staff master with IsNull lets orders with no matching person in
            ' charge still appear, with an empty name.
            sbSql.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" WLU51_GENKA_1 AS WK ")
            sbSql.AppendLine(" INNER JOIN D06_JYU_HD AS H ON ")
            sbSql.AppendLine(" H.JDATA_NO = WK.JDATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            sbSql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            sbSql.AppendLine(" TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            sbSql.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("ORDER BY ")
            sbSql.AppendLine(" WK.JYU_NO, ")
            sbSql.AppendLine(" WK.JDATA_NO, ")
            If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Then
                sbSql.AppendLine(" WK.LINE_NO, ")
                sbSql.AppendLine(" WK.HIN_NM1, ")
            Else
                ' Orders by the output aliases, because with SELECT DISTINCT each ORDER BY item
                ' must match a selected column.
                sbSql.AppendLine(" LINE_NO, ")
                sbSql.AppendLine(" HIN_NM1, ")
            End If
            sbSql.AppendLine(" H.DEN_YMD, ")
            sbSql.AppendLine(" TK.TOKSK_RM, ")
            ' Repeats the selected IsNull expression exactly, for the same DISTINCT ordering
            ' requirement.
            sbSql.AppendLine(" IsNull(TN.TAN_RM, '') ")

            ' ExecuteAdapter fills PO_ds under the given table name; a negative result is treated
            ' as a read failure and leaves the -255 return value.
            If gcnnMain.ExecuteAdapter(sbSql.ToString(), PO_ds, "JYU_NO") < 0 Then
                PO_ErrMsg = "ワークから受注Noの読み込みに失敗しました"
                Exit Function
            End If

            GetJyuNo = 0
        Catch ex As Exception
            ' StackTrace(0) frame 0 is the current method, so the message carries the exception
            ' text plus this module's type name and the function name.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '=================================================================================
    '   機能：受注データを取得する
    '   備考：
    '=================================================================================
    Function GetData_Jyu(ByRef PO_ds As DataSet, _
                         ByRef PO_ErrMsg As String) As Integer
        ' Reads each work-table order line joined to its order header and order body by JDATA_NO
        ' and JMEI_SEQ, giving quantity, unit price, tax-exclusive amount and tax handling flag
        ' into table "JYU".
        Dim sbSql As New System.Text.StringBuilder

        GetData_Jyu = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" WK.JDATA_NO, ")
            sbSql.AppendLine(" WK.JYU_NO, ")
            sbSql.AppendLine(" WK.LINE_NO, ")   '受注行№
            sbSql.AppendLine(" WK.HIN_NM1, ")
            sbSql.AppendLine(" H.DEN_YMD, ")
            sbSql.AppendLine(" H.TAX_PROC_FL, ")
            sbSql.AppendLine(" B.SUR, ")
            sbSql.AppendLine(" B.TANKA, ")
            sbSql.AppendLine(" B.ZEIOFF, ")
            sbSql.AppendLine(" TK.TOKSK_RM, ")
            sbSql.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" WLU51_GENKA_1 AS WK ")
            sbSql.AppendLine(" INNER JOIN D06_JYU_HD AS H ON ")
            sbSql.AppendLine(" H.JDATA_NO = WK.JDATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            sbSql.AppendLine(" B.JDATA_NO = WK.JDATA_NO AND B.JMEI_SEQ = WK.JMEI_SEQ AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            sbSql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            sbSql.AppendLine(" TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            sbSql.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Sorted by order number, then internal order data number, then line, so rows of one
            ' order arrive together in line order.
            sbSql.AppendLine(" ORDER BY B.JYU_NO ASC, WK.JDATA_NO ASC, WK.LINE_NO ASC ")

            If gcnnMain.ExecuteAdapter(sbSql.ToString(), PO_ds, "JYU") < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_Jyu = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '=================================================================================
    '   機能：売上データを取得する
    '   備考：
    '=================================================================================
    Function GetData_Uri(ByRef PO_ds As DataSet, _
                         ByRef PO_ErrMsg As String) As Integer
        ' Reads posted sales lines that reference the work-table order lines, into table "URI".
        ' One order line can match several sales lines, so it may produce several rows.
        Dim sbSql As New System.Text.StringBuilder

        GetData_Uri = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" WK.JDATA_NO, ")
            sbSql.AppendLine(" WK.JYU_NO, ")
            sbSql.AppendLine(" WK.LINE_NO, ")   '受注行№
            sbSql.AppendLine(" WK.HIN_NM1, ")
            ' MAX_URI_YMD holds a value only where the completion-date stamping ran; the insert
            ' statements here do not write it.
            sbSql.AppendLine(" WK.MAX_URI_YMD, ")
            sbSql.AppendLine(" H.DATA_NO, ")
            sbSql.AppendLine(" H.DEN_YMD, ")
            sbSql.AppendLine(" H.TAX_PROC_FL, ")
            ' Aliased so the sales slip's own line number does not collide with the order line
            ' number WK.LINE_NO.
            sbSql.AppendLine(" B.LINE_NO AS URI_LINE_NO, ")   '売上行№
            sbSql.AppendLine(" B.SUR, ")
            sbSql.AppendLine(" B.TANKA, ")
            sbSql.AppendLine(" B.ZEIOFF, ")
            sbSql.AppendLine(" TK.TOKSK_RM, ")
            sbSql.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" WLU51_GENKA_1 AS WK ")
            sbSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            sbSql.AppendLine(" B.JDATA_NO = WK.JDATA_NO AND B.JMEI_SEQ = WK.JMEI_SEQ AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN D11_URI_HD AS H ON ")
            sbSql.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            sbSql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            sbSql.AppendLine(" TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            ' Only sales headers with KEIJO_FL = 1 contribute.
            sbSql.AppendLine(" H.KEIJO_FL = 1 AND ")
            sbSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            sbSql.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("ORDER BY B.JYU_NO ASC, WK.LINE_NO ASC ")

            If gcnnMain.ExecuteAdapter(sbSql.ToString(), PO_ds, "URI") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_Uri = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '=================================================================================
    '   機能：仕入データを取得する
    '   備考：
    '=================================================================================
    Function GetData_Sir(ByRef PO_ds As DataSet, _
                         ByRef PO_ErrMsg As String) As Integer
        ' Reads purchase lines tied to the work-table order lines into table "SIR". The shipment
        ' and production readers produce the same column names, so the three results can be
        ' handled in one layout.
        Dim sbSql As New System.Text.StringBuilder

        GetData_Sir = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" WK.JDATA_NO, ")
            sbSql.AppendLine(" WK.JYU_NO, ")
            sbSql.AppendLine(" WK.LINE_NO, ")   '受注行№
            sbSql.AppendLine(" H.DATA_NO AS SIR_DATA_NO, ")
            ' Constant marker identifying the row source. Shipment rows use '7' and production
            ' rows use 'A' in the matching column.
            sbSql.AppendLine(" '1' AS DEN_BNR_CD, ")        '1:仕入;
            sbSql.AppendLine(" H.DATA_NO, ")
            ' Aliased to SIR_YMD so the date column name is shared with the shipment and
            ' production result sets.
            sbSql.AppendLine(" H.DEN_YMD AS SIR_YMD, ")     '仕入日
            sbSql.AppendLine(" H.TAX_PROC_FL, ")
            sbSql.AppendLine(" B.LINE_NO AS SIR_LINE_NO, ")   '仕入行№
            sbSql.AppendLine(" B.HIN_NM1, ")
            sbSql.AppendLine(" B.SUR, ")
            sbSql.AppendLine(" B.TANKA, ")
            sbSql.AppendLine(" B.ZEIOFF, ")
            sbSql.AppendLine(" IsNull(HNS.HIN_SYU_RM,'') AS HIN_SYU_RM, ")
            sbSql.AppendLine(" SK.SIRSK_RM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" WLU51_GENKA_1 AS WK ")
            sbSql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            sbSql.AppendLine(" B.JDATA_NO = WK.JDATA_NO AND B.JMEI_SEQ = WK.JMEI_SEQ AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN D31_SIR_HD AS H ON ")
            sbSql.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The slip-type master is joined only to exclude lines whose slip type has ZEIDEN_FL =
            ' 1; an INNER JOIN also drops lines whose DENKU_CD has no master row.
            sbSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            sbSql.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' An INNER JOIN on the supplier master means a purchase whose supplier is missing from
            ' the master is not returned.
            sbSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
            sbSql.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "'")
            ' A LEFT JOIN with IsNull keeps lines whose item category is missing, showing an empty
            ' category name.
            sbSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            sbSql.AppendLine(" HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" DN.ZEIDEN_FL <> 1 AND ")
            sbSql.AppendLine(" H.KEIJO_FL = 1 AND ")
            sbSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            sbSql.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("ORDER BY B.JYU_NO ASC, WK.LINE_NO ASC ")

            If gcnnMain.ExecuteAdapter(sbSql.ToString(), PO_ds, "SIR") < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_Sir = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '=================================================================================
    '   機能：出庫データを取得する
    '   備考：
    '=================================================================================
    Function GetData_Syukko(ByRef PO_ds As DataSet, _
                         ByRef PO_ErrMsg As String) As Integer
        ' Reads stock issue lines tied to the work-table order lines into table "SYUKKA", shaped
        ' like the purchase result so both can be processed alike.
        Dim sbSql As New System.Text.StringBuilder

        GetData_Syukko = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" WK.JDATA_NO, ")
            sbSql.AppendLine(" WK.JYU_NO, ")
            sbSql.AppendLine(" WK.LINE_NO, ")   '受注行№
            sbSql.AppendLine(" H.DATA_NO AS SIR_DATA_NO, ")
            sbSql.AppendLine(" '7' AS DEN_BNR_CD, ") '7:出庫

            sbSql.AppendLine(" H.DATA_NO, ")
            sbSql.AppendLine(" H.DEN_YMD AS SIR_YMD, ")
            ' Tax processing is fixed to 0 for every issue row instead of being read from the
            ' slip.
            sbSql.AppendLine("0 AS TAX_PROC_FL, ") '非課税固定
            sbSql.AppendLine(" B.LINE_NO AS SIR_LINE_NO, ") '行№
            sbSql.AppendLine(" B.HIN_NM1, ")
            sbSql.AppendLine(" B.SUR, ")
            sbSql.AppendLine(" B.TANKA, ")
            sbSql.AppendLine(" B.ZEIOFF, ")
            sbSql.AppendLine(" IsNull(HNS.HIN_SYU_RM,'') AS HIN_SYU_RM, ")
            ' The warehouse short name is placed in SIRSK_RM, the column that holds the supplier
            ' name in purchase rows.
            sbSql.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SIRSK_RM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" WLU51_GENKA_1 AS WK ")
            sbSql.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON ")
            sbSql.AppendLine(" B.JDATA_NO = WK.JDATA_NO AND B.JMEI_SEQ = WK.JMEI_SEQ AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN D41_NYUSYU_HD AS H ON ")
            sbSql.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' An INNER JOIN on the issuing warehouse (SYUSOUKO_CD) drops issue slips whose
            ' warehouse has no master row. Unlike purchases and sales, no KEIJO_FL filter is
            ' applied.
            sbSql.AppendLine(" INNER JOIN M50_SOUKO AS SO ON ")
            sbSql.AppendLine(" SO.SOUKO_CD = H.SYUSOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "'")
            sbSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            sbSql.AppendLine(" HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            sbSql.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("ORDER BY B.JYU_NO ASC, WK.LINE_NO ASC ")

            If gcnnMain.ExecuteAdapter(sbSql.ToString(), PO_ds, "SYUKKO") < 0 Then
                PO_ErrMsg = "出庫データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_Syukko = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '=================================================================================
    '   機能：生産データを取得する
    '   備考：
    '=================================================================================
    Function GetData_Prd(ByRef PO_ds As DataSet, _
                         ByRef PO_ErrMsg As String) As Integer
        ' Reads production body lines into table "PRD". Headers are matched to work-table order
        ' lines by JDATA_NO and JMEI_SEQ, and all body lines of each matched production record are
        ' returned.
        Dim sbSql As New System.Text.StringBuilder

        GetData_Prd = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" WK.JDATA_NO, ")
            sbSql.AppendLine(" WK.JYU_NO, ")
            sbSql.AppendLine(" WK.LINE_NO, ")   '受注行№
            sbSql.AppendLine(" H.DATA_NO AS SIR_DATA_NO, ")
            sbSql.AppendLine(" 'A' AS DEN_BNR_CD, ")        '10:生産
            sbSql.AppendLine(" H.DATA_NO, ")
            ' The production start date fills the shared SIR_YMD column.
            sbSql.AppendLine(" H.START_YMD AS SIR_YMD, ") '開始年月日
            ' Tax processing is fixed to 9 for every production row.
            sbSql.AppendLine(" 9 AS TAX_PROC_FL, ") '非課税固定
            sbSql.AppendLine(" B.LINE_NO AS SIR_LINE_NO, ") '行№
            sbSql.AppendLine(" B.HIN_NM1, ")
            sbSql.AppendLine(" B.SUR, ")
            sbSql.AppendLine(" B.TANKA, ")
            ' The body amount KIN is exposed as ZEIOFF so amount columns line up with the purchase
            ' and issue rows.
            sbSql.AppendLine(" B.KIN AS ZEIOFF, ")
            sbSql.AppendLine(" IsNull(HNS.HIN_SYU_RM,'') AS HIN_SYU_RM, ")
            sbSql.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SIRSK_RM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" WLU51_GENKA_1 AS WK ")
            sbSql.AppendLine(" INNER JOIN D61_PRD_HD AS H ON ")
            sbSql.AppendLine(" H.JDATA_NO = WK.JDATA_NO AND H.JMEI_SEQ = WK.JMEI_SEQ AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN D62_PRD_BD AS B ON ")
            sbSql.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' A LEFT JOIN here keeps production lines whose warehouse is missing, with an empty
            ' name in SIRSK_RM.
            sbSql.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            sbSql.AppendLine(" SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "'")
            sbSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            sbSql.AppendLine(" HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            sbSql.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            ' Keeps only production headers with PRD_STATE of at least 1, and only lines whose
            ' slip type has a nonzero ZAIK_FUGO.
            sbSql.AppendLine(" H.PRD_STATE >= 1 AND ")
            sbSql.AppendLine(" DN.ZAIK_FUGO <> 0 AND ")
            sbSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            sbSql.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("ORDER BY H.JYU_NO ASC, WK.LINE_NO ASC ")

            If gcnnMain.ExecuteAdapter(sbSql.ToString(), PO_ds, "PRD") < 0 Then
                PO_ErrMsg = "生産データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_Prd = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function
#End Region

#Region "前処理(指示マスタ/更生単位)"
    '***************************************************************************
    '   機能：一時表を作成する
    '
    '   返り：
    '   備考：
    '***************************************************************************
    Public Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds this terminal's work rows in a fixed order: clear, build the shared filter,
        ' insert, optionally stamp and trim by completion date. It checks for cancellation after
        ' the insert stage and after the completion stage.
        Dim sbSql As New System.Text.StringBuilder

        FncMakeWkTbl_1 = -255

        Try
            PO_ErrMsg = ""

            ' Prepares the progress display on m_frmSyori before work begins; CountUp(0) is called
            ' after each of the two stages below.
            m_frmSyori.SetBarValue(2, 0, 0)

            '//============================================================
            '// ワークテーブル削除
            '//============================================================
            sbSql.Length = 0
            ' Deletes only rows of this terminal and company, so work rows belonging to other
            ' terminals are left alone.
            sbSql.Append("DELETE FROM WLU51_GENKA_1 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(sbSql.ToString(), 0) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function
            End If

            ' Must run before either insert, because both append m_JokenSql directly after WHERE.
            Call SubMakeJokenSql(PO_ErrMsg)

            '//============================================================
            '// ワークテーブル追加
            '//============================================================
            If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Then
                If FncInsertWk1_JyuLineNo(PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            Else
                If FncInsertWk1_JyuNo(PO_ErrMsg) < 0 Then
                    Exit Function
                End If
            End If

            'カウントアップ
            m_frmSyori.CountUp(0)
            ' DoEvents lets a click on the progress form's cancel button be processed before
            ' CancelClicked is read. On cancel the function returns -255 with a message, leaving
            ' the rows inserted so far in place.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                '処理が中止されたのか判定()
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' The completion-date step runs only when at least one bound is given; otherwise
            ' MAX_URI_YMD is left as inserted and no rows are removed.
            If m_Joken.SumiYmdFr <> "" Or m_Joken.SumiYmdTo <> "" Then
                '//============================================================
                '// 完納日条件時
                '//============================================================
                If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Or Not m_Joken.NouhinKanno Then
                    If FncSetWk1_Kanno_JyuLineNo(PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
                Else
                    If FncSetWk1_Kanno_JyuNo(PO_ErrMsg) < 0 Then
                        Exit Function
                    End If
                End If

                ' Deletes work rows whose stamped completion date falls outside the range. An
                ' empty MAX_URI_YMD compares below any non-empty From bound, so unstamped rows are
                ' removed by the first two branches; the To-only branch removes them through its
                ' explicit = '' test.
                sbSql.Length = 0
                sbSql.AppendLine("DELETE FROM WLU51_GENKA_1 WHERE ")
                If m_Joken.SumiYmdFr <> "" And m_Joken.SumiYmdTo <> "" Then
                    ' With both bounds, a row survives only when From <= MAX_URI_YMD <= To;
                    ' anything earlier or later is deleted.
                    sbSql.AppendLine(" (MAX_URI_YMD < '" & Com06_ForSql(m_Joken.SumiYmdFr, False) & "' OR ")
                    sbSql.AppendLine(" MAX_URI_YMD > '" & Com06_ForSql(m_Joken.SumiYmdTo, False) & "') AND ")
                Else
                    If m_Joken.SumiYmdFr <> "" Then
                        sbSql.AppendLine(" MAX_URI_YMD < '" & Com06_ForSql(m_Joken.SumiYmdFr, False) & "' AND ")
                    Else
                        sbSql.AppendLine(" (MAX_URI_YMD = '' OR MAX_URI_YMD > '" & Com06_ForSql(m_Joken.SumiYmdTo, False) & "') AND ")
                    End If
                End If
                sbSql.AppendLine(" TANID =  '" & gstrTanmatu & "' AND ")
                sbSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                ' Any nonzero result from RunSql is treated as failure here.
                If gcnnMain.RunSql(sbSql.ToString(), 0) <> 0 Then
                    PO_ErrMsg = "ワークの更新に失敗しました。(完納日範囲外削除)"
                    Exit Function
                End If

            End If

            'カウントアップ
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                '処理が中止されたのか判定()
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' Zero is returned only after both stages complete without error or cancellation.
            FncMakeWkTbl_1 = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '***************************************************************************
    '   機能：共通条件を作成する
    '   返り：
    '   備考：
    '***************************************************************************
    Public Sub SubMakeJokenSql(ByRef PO_ErrMsg As String)

        ' Cleared first so repeated report runs do not accumulate old fragments.
        m_JokenSql.Length = 0

        ' The fragments reference aliases B, H, TK, DN and HN, so any query that appends
        ' m_JokenSql must define all five.
        With m_Joken
            ' Excludes lines whose slip type is 490 and lines whose slip type is flagged as a tax
            ' slip.
            m_JokenSql.AppendLine(" B.DENKU_CD <> '490' AND ") '伝区'仕入集約入力'以外 ;仕入集約入力時に作成された仕入データは対象外
            m_JokenSql.AppendLine(" DN.ZEIDEN_FL <> 1 AND ") '税伝票以外

            '条件1'受注No(自)
            If .JyuNoFr.Trim <> "" Then
                ' Left-padding to 9 characters makes the string comparison match right-aligned
                ' stored numbers; for example "123" becomes six spaces followed by "123".
                m_JokenSql.AppendLine(" B.JYU_NO >= '" & Com06_ForSql(Trim(.JyuNoFr).PadLeft(9), False) & "' AND ")
            End If

            '条件2'受注No(至)
            If .JyuNoTo.Trim <> "" Then
                m_JokenSql.AppendLine(" B.JYU_NO <= '" & Com06_ForSql(Trim(.JyuNoTo).PadLeft(9), False) & "' AND ")
            End If

            '条件3'受注日(自)
            If .JyuYmdFr <> "" Then
                ' Order dates are compared as strings against the header date, so the input must
                ' be in the same fixed-width format as DEN_YMD.
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & Com06_ForSql(.JyuYmdFr, False) & "' AND ")
            End If

            '条件4'受注日(至)
            If .JyuYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & Com06_ForSql(.JyuYmdTo, False) & "' AND ")
            End If

            '条件5'得意先コード
            If .TokskCd <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD = '" & Com06_ForSql(.TokskCd, False) & "' AND ")
            End If

            '条件6'品名コード
            If .HinCd <> "" Then
                m_JokenSql.AppendLine(" B.HIN_CD = '" & Com06_ForSql(.HinCd, False) & "' AND ")
            End If

            '条件7'事業所コード
            If .JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND ")
            End If

            '条件8'得意先担当者コード
            If .TokTanCd <> "" Then
                ' Filters on the customer's sales representative code stored in the customer
                ' master, not on the order's own person in charge.
                m_JokenSql.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND ")
            End If

            '条件9'得意先分類コード１
            If .TokBnrCd1 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_BNR_CD1 = '" & Com06_ForSql(.TokBnrCd1, False) & "' AND ")
            End If


            '条件10-1,11-1'納期年月日(自)(至)
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.JyuLineNoGokei, TyohyoSyu.JyuLineNoMeisai
                    If .NoukiYmdFr <> "" Then
                        m_JokenSql.AppendLine(" B.NOUKI_YMD >= '" & Com06_ForSql(.NoukiYmdFr, False) & "' AND ")
                    End If

                    '条件11-1'納期年月日(至)
                    If .NoukiYmdTo <> "" Then
                        m_JokenSql.AppendLine(" B.NOUKI_YMD <= '" & Com06_ForSql(.NoukiYmdTo, False) & "' AND ")
                    End If

                Case Else
                    If .NoukiYmdFr <> "" Then
                        m_JokenSql.AppendLine(" H.NOUKI_YMD >= '" & Com06_ForSql(.NoukiYmdFr, False) & "' AND ")
                    End If

                    '条件11-1'納期年月日(至)
                    If .NoukiYmdTo <> "" Then
                        m_JokenSql.AppendLine(" H.NOUKI_YMD <= '" & Com06_ForSql(.NoukiYmdTo, False) & "' AND ")
                    End If
            End Select


            '条件12'得意先区分１～５
            If .TokskKbn1 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND ")
            End If

            If .TokskKbn2 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND ")
            End If

            If .TokskKbn3 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND ")
            End If

            If .TokskKbn4 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND ")
            End If

            If .TokskKbn5 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND ")
            End If

            '条件13'品名分類コード１～６
            If .HinBnrCd1 <> "" Then
                m_JokenSql.AppendLine(" HN.HIN_BNR_CD1 = '" & Com06_ForSql(.HinBnrCd1, False) & "' AND ")
            End If

            If .HinBnrCd2 <> "" Then
                m_JokenSql.AppendLine(" HN.HIN_BNR_CD2 = '" & Com06_ForSql(.HinBnrCd2, False) & "' AND ")
            End If

            If .HinBnrCd3 <> "" Then
                m_JokenSql.AppendLine(" HN.HIN_BNR_CD3 = '" & Com06_ForSql(.HinBnrCd3, False) & "' AND ")
            End If

            If .HinBnrCd4 <> "" Then
                m_JokenSql.AppendLine(" HN.HIN_BNR_CD4 = '" & Com06_ForSql(.HinBnrCd4, False) & "' AND ")
            End If

            If .HinBnrCd5 <> "" Then
                m_JokenSql.AppendLine(" HN.HIN_BNR_CD5 = '" & Com06_ForSql(.HinBnrCd5, False) & "' AND ")
            End If

            If .HinBnrCd6 <> "" Then
                m_JokenSql.AppendLine(" HN.HIN_BNR_CD6 = '" & Com06_ForSql(.HinBnrCd6, False) & "' AND ")
            End If

        End With

    End Sub
    '***************************************************************************
    '   機能：ワークテーブルへ受注データを追加（受注№単位）
    '   返り：
    '   備考：
    '***************************************************************************
    Public Function FncInsertWk1_JyuNo(ByRef PO_ErrMsg As String) As Integer
        ' Inserts order lines for the order-number report types. Rows are still per line
        ' (JMEI_SEQ); grouping to one row per order happens later in GetJyuNo.
        Dim sbSql As New System.Text.StringBuilder

        FncInsertWk1_JyuNo = -255

        Try
            PO_ErrMsg = ""

            With m_Joken
                sbSql.Length = 0
                sbSql.AppendLine("INSERT INTO WLU51_GENKA_1 (")
                sbSql.AppendLine(" TANID, ")
                sbSql.AppendLine(" KAISYA_CD, ")
                sbSql.AppendLine(" JDATA_NO, ")
                sbSql.AppendLine(" JYU_NO, ")
                sbSql.AppendLine(" JMEI_SEQ, ")
                sbSql.AppendLine(" LINE_NO, ")
                sbSql.AppendLine(" HIN_NM1, ")
                sbSql.AppendLine(" TRK_YMD , ")
                sbSql.AppendLine(" MNT_YMD , ")
                sbSql.AppendLine(" INPMAN ")
                sbSql.AppendLine(") ")
                ' DISTINCT removes duplicates that the joins could produce for the same order
                ' line.
                sbSql.AppendLine("SELECT DISTINCT ")
                sbSql.AppendLine("'" & gstrTanmatu & "', ")
                sbSql.AppendLine("'" & gstrKaiCd & "', ")
                sbSql.AppendLine(" B.JDATA_NO, ")
                sbSql.AppendLine(" B.JYU_NO, ")
                sbSql.AppendLine(" B.JMEI_SEQ, ")
                sbSql.AppendLine(" B.LINE_NO, ")
                sbSql.AppendLine(" B.HIN_NM1, ")
                ' Server time is fetched separately for the registration and maintenance
                ' timestamps of the inserted rows.
                sbSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                sbSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                sbSql.AppendLine(" '" & gstrInpMan & "' ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine("D06_JYU_HD AS H ")
                sbSql.AppendLine("INNER JOIN D07_JYU_BD AS B ON ")
                sbSql.AppendLine(" H.JDATA_NO = B.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
                sbSql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
                sbSql.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine("INNER JOIN M52_HIN AS HN ON ")
                sbSql.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' With NouhinKanno, an inner join to a grouped subquery keeps only orders whose
                ' counted lines all have SYUKKA_FL = 1. For example, flags 1,1,1 give MIN 1 and
                ' MAX 1 and the order is kept; flags 1,1,2 give MAX 2 and it is dropped.
                If .NouhinKanno Then
                    sbSql.AppendLine("INNER JOIN (SELECT H.JDATA_NO FROM ")
                    sbSql.AppendLine("D06_JYU_HD AS H ")
                    sbSql.AppendLine("INNER JOIN D07_JYU_BD AS B ON ")
                    sbSql.AppendLine(" H.JDATA_NO = B.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
                    sbSql.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
                    sbSql.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
                    sbSql.AppendLine(" WHERE ")
                    ' The subquery excludes slip types 490 and 491 and tax slips, so those lines
                    ' do not affect the all-shipped test.
                    sbSql.AppendLine(" B.DENKU_CD <> '490' AND ")
                    sbSql.AppendLine(" B.DENKU_CD <> '491' AND ")
                    sbSql.AppendLine(" DN.ZEIDEN_FL <> 1 AND ") '税伝票以外

                    '条件1'受注No(自)
                    If .JyuNoFr.Trim <> "" Then
                        sbSql.AppendLine(" H.JYU_NO >= '" & Com06_ForSql(Trim(.JyuNoFr).PadLeft(9), False) & "' AND ")
                    End If
                    '条件2'受注No(至)
                    If .JyuNoTo.Trim <> "" Then
                        sbSql.AppendLine(" H.JYU_NO <= '" & Com06_ForSql(Trim(.JyuNoTo).PadLeft(9), False) & "' AND ")
                    End If
                    sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

                    '受注NOグループ化後、作成する
                    sbSql.AppendLine(" GROUP BY H.JDATA_NO ")
                    '明細が全て出荷済みの受注のみ
                    sbSql.AppendLine(" HAVING MIN(B.SYUKKA_FL) = 1 AND MAX(B.SYUKKA_FL) = 1 ")
                    sbSql.AppendLine(") AS SYUKKA ON ")
                    sbSql.AppendLine(" SYUKKA.JDATA_NO = B.JDATA_NO ")
                End If
                sbSql.AppendLine("WHERE ")
                sbSql.Append(m_JokenSql)
                ' Shipment status is applied only when NouhinKanno is off. Zan keeps flags 0 and
                ' 2, Sumi keeps flag 1, and All adds nothing.
                If Not .NouhinKanno Then
                    '完納日"しない"の場合、明細の状態を反映する
                    Select Case .NouhinStatus
                        Case NohinStatus.Zan
                            sbSql.AppendLine(" (B.SYUKKA_FL = 0 OR B.SYUKKA_FL = 2) AND ") '0,2:未出荷、一部出荷済
                        Case NohinStatus.Sumi
                            sbSql.AppendLine(" B.SYUKKA_FL = 1 AND ") '1:出荷済
                    End Select

                End If
                '条件14'自社コード
                sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' RunSql must return exactly 0 for success; any other value aborts with the
                ' by-order message.
                If gcnnMain.RunSql(sbSql.ToString(), 0) <> 0 Then
                    PO_ErrMsg = "ワークの追加に失敗しました。(受注No別)"
                    Exit Function
                End If

            End With

            FncInsertWk1_JyuNo = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '***************************************************************************
    '   機能：ワークテーブルへ受注データを追加（受注行No単位）
    '   返り：
    '   備考：
    '***************************************************************************
    Public Function FncInsertWk1_JyuLineNo(ByRef PO_ErrMsg As String) As Integer
        ' Inserts one row per qualifying order line for the line-unit report types, without any
        ' all-lines-shipped restriction.
        Dim sbSql As New System.Text.StringBuilder

        FncInsertWk1_JyuLineNo = -255

        Try
            PO_ErrMsg = ""

            With m_Joken
                sbSql.Length = 0
                sbSql.AppendLine("INSERT INTO WLU51_GENKA_1 (")
                sbSql.AppendLine(" TANID, ")
                sbSql.AppendLine(" KAISYA_CD, ")
                sbSql.AppendLine(" JDATA_NO, ")
                sbSql.AppendLine(" JYU_NO, ")
                sbSql.AppendLine(" JMEI_SEQ, ")
                sbSql.AppendLine(" LINE_NO, ")
                sbSql.AppendLine(" HIN_NM1, ")
                sbSql.AppendLine(" TRK_YMD , ")
                sbSql.AppendLine(" MNT_YMD , ")
                sbSql.AppendLine(" INPMAN ")
                sbSql.AppendLine(") ")
                sbSql.AppendLine("SELECT DISTINCT ")
                sbSql.AppendLine("'" & gstrTanmatu & "', ")
                sbSql.AppendLine("'" & gstrKaiCd & "', ")
                sbSql.AppendLine(" B.JDATA_NO, ")
                sbSql.AppendLine(" B.JYU_NO, ")
                sbSql.AppendLine(" B.JMEI_SEQ, ")
                sbSql.AppendLine(" B.LINE_NO, ")
                sbSql.AppendLine(" B.HIN_NM1, ")
                sbSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                sbSql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                sbSql.AppendLine(" '" & gstrInpMan & "' ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine("D06_JYU_HD AS H ")
                sbSql.AppendLine("INNER JOIN D07_JYU_BD AS B ON ")
                sbSql.AppendLine(" H.JDATA_NO = B.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
                sbSql.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
                sbSql.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine("INNER JOIN M52_HIN AS HN ON ")
                sbSql.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine("WHERE ")
                sbSql.Append(m_JokenSql)
                ' Zan here keeps every SYUKKA_FL value except 1, while Sumi keeps only 1.
                Select Case .NouhinStatus
                    Case NohinStatus.Zan
                        sbSql.AppendLine(" B.SYUKKA_FL <> 1 AND  ") ' 1:出荷済以外
                    Case NohinStatus.Sumi
                        sbSql.AppendLine(" B.SYUKKA_FL = 1 AND  ") ' 1:出荷済
                End Select
                '条件14'自社コード
                sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

                If gcnnMain.RunSql(sbSql.ToString(), 0) <> 0 Then
                    PO_ErrMsg = "ワークの追加に失敗しました。(受注行No別)"
                    Exit Function
                End If

            End With

            FncInsertWk1_JyuLineNo = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '***************************************************************************
    '   機能：ワークテーブルの完納日の取得と更新（受注№単位条件指定）
    '   返り：
    '   備考：
    '***************************************************************************
    Public Function FncSetWk1_Kanno_JyuNo(ByRef PO_ErrMsg As String) As Integer
        ' Writes, for each order, the latest sales-slip date among its shipment records into every
        ' work row of that order. Work rows with no matching order keep their previous
        ' MAX_URI_YMD.
        Dim sbSql As New System.Text.StringBuilder

        FncSetWk1_Kanno_JyuNo = -255

        Try
            PO_ErrMsg = ""

            '//============================================================
            '// 完納日の取得SQL作成
            '//============================================================
            sbSql.Length = 0
            sbSql.AppendLine("UPDATE WLU51_GENKA_1 SET ")
            sbSql.AppendLine(" MAX_URI_YMD = URI_MAX.DEN_YMD ")
            sbSql.AppendLine(" FROM  ")
            sbSql.AppendLine(" (SELECT ")
            sbSql.AppendLine(" SYUKKA.JDATA_NO, ")
            sbSql.AppendLine(" MAX(URI.DEN_YMD) AS DEN_YMD ")
            sbSql.AppendLine(" FROM ")
            ' Shipment records link order lines (JDATA_NO, JMEI_SEQ) to the sales slip through
            ' URI_DATA_NO, from which the header date is taken.
            sbSql.AppendLine(" D08_JYU_SYUKKA AS SYUKKA ")
            sbSql.AppendLine(" INNER JOIN D07_JYU_BD AS JYU_B ON ")
            sbSql.AppendLine(" JYU_B.JDATA_NO = SYUKKA.JDATA_NO AND JYU_B.JMEI_SEQ = SYUKKA.JMEI_SEQ AND JYU_B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN D11_URI_HD AS URI ON ")
            sbSql.AppendLine(" URI.DATA_NO = SYUKKA.URI_DATA_NO AND URI.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" WHERE ")

            ' Only the order-number bounds narrow this subquery; the other criteria were already
            ' applied when the work rows were inserted.
            If m_Joken.JyuNoFr.Trim <> "" Then
                sbSql.AppendLine(" SYUKKA.JYU_NO >= '" & Com06_ForSql(Trim(m_Joken.JyuNoFr).PadLeft(9), False) & "' AND ")
            End If
            If m_Joken.JyuNoTo.Trim <> "" Then
                sbSql.AppendLine(" SYUKKA.JYU_NO <= '" & Com06_ForSql(Trim(m_Joken.JyuNoTo).PadLeft(9), False) & "' AND ")
            End If
            sbSql.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" GROUP BY SYUKKA.JDATA_NO ")
            ' An order qualifies when the largest SYUKKA_FL among its lines with shipment records
            ' is 1. For example, flags 0 and 1 qualify, while 1 and 2 do not.
            sbSql.AppendLine(" HAVING MAX(JYU_B.SYUKKA_FL) = 1 ")
            sbSql.AppendLine(" ) AS URI_MAX ")
            sbSql.AppendLine(" WHERE")
            ' The join is on JDATA_NO alone, so every line row of a qualifying order receives the
            ' same date.
            sbSql.AppendLine(" URI_MAX.JDATA_NO = WLU51_GENKA_1.JDATA_NO AND ")
            sbSql.AppendLine(" WLU51_GENKA_1.TANID = '" & gstrTanmatu & "' AND ")
            sbSql.AppendLine(" WLU51_GENKA_1.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sbSql.ToString(), 0) <> 0 Then
                PO_ErrMsg = "ワークの更新に失敗しました。(受注No別完納日)"
                Exit Function
            End If

            FncSetWk1_Kanno_JyuNo = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        End Try

    End Function
    '***************************************************************************
    '   機能：ワークテーブルの完納日の取得と更新
    '   返り：
    '   備考：
    '***************************************************************************
    Public Function FncSetWk1_Kanno_JyuLineNo(ByRef PO_ErrMsg As String) As Integer
        ' Writes, for each order line, the latest sales-slip date among its shipment records into
        ' the matching work row, considering only lines whose SYUKKA_FL is 1.
        Dim sbSql As New System.Text.StringBuilder
        FncSetWk1_Kanno_JyuLineNo = -255

        Try
            PO_ErrMsg = ""

            '//============================================================
            '// 完納日の取得SQL作成
            '//============================================================
            sbSql.Length = 0
            sbSql.AppendLine("UPDATE WLU51_GENKA_1 SET ")
            sbSql.AppendLine(" MAX_URI_YMD = URI_MAX.DEN_YMD ")
            sbSql.AppendLine(" FROM  ")
            sbSql.AppendLine(" (SELECT ")
            sbSql.AppendLine(" SYUKKA.JDATA_NO, ")
            sbSql.AppendLine(" SYUKKA.JMEI_SEQ, ")
            ' MAX over string dates picks the later slip. For example, a line shipped on two sales
            ' slips takes the later of the two header dates.
            sbSql.AppendLine(" MAX(URI.DEN_YMD) AS DEN_YMD ")
            sbSql.AppendLine(" FROM ")
            sbSql.AppendLine(" D08_JYU_SYUKKA AS SYUKKA ")
            sbSql.AppendLine(" INNER JOIN D07_JYU_BD AS JYU_B ON ")
            sbSql.AppendLine(" JYU_B.JDATA_NO = SYUKKA.JDATA_NO AND JYU_B.JMEI_SEQ = SYUKKA.JMEI_SEQ AND JYU_B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN D11_URI_HD AS URI ON ")
            sbSql.AppendLine(" URI.DATA_NO = SYUKKA.URI_DATA_NO AND URI.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" WHERE ")

            If m_Joken.JyuNoFr.Trim <> "" Then
                sbSql.AppendLine(" SYUKKA.JYU_NO >= '" & Com06_ForSql(Trim(m_Joken.JyuNoFr).PadLeft(9), False) & "' AND ")
            End If
            If m_Joken.JyuNoTo.Trim <> "" Then
                sbSql.AppendLine(" SYUKKA.JYU_NO <= '" & Com06_ForSql(Trim(m_Joken.JyuNoTo).PadLeft(9), False) & "' AND ")
            End If
            ' Lines not yet fully shipped are excluded here, so their work rows keep an unstamped
            ' MAX_URI_YMD and are removed by the range delete that follows.
            sbSql.AppendLine(" JYU_B.SYUKKA_FL = 1 AND  ")
            sbSql.AppendLine(" SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" GROUP BY SYUKKA.JDATA_NO, SYUKKA.JMEI_SEQ")
            sbSql.AppendLine(" ) AS URI_MAX ")
            sbSql.AppendLine(" WHERE")
            sbSql.AppendLine(" URI_MAX.JDATA_NO = WLU51_GENKA_1.JDATA_NO AND ")
            ' Matching on both JDATA_NO and JMEI_SEQ lets each line row receive its own date
            ' instead of the order's overall latest date.
            sbSql.AppendLine(" URI_MAX.JMEI_SEQ = WLU51_GENKA_1.JMEI_SEQ AND")
            sbSql.AppendLine(" WLU51_GENKA_1.TANID = '" & gstrTanmatu & "' AND ")
            sbSql.AppendLine(" WLU51_GENKA_1.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(sbSql.ToString(), 0) <> 0 Then
                PO_ErrMsg = "ワークの更新に失敗しました。(完納日)"
                Exit Function
            End If

            FncSetWk1_Kanno_JyuLineNo = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)

            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

#End Region

End Module
