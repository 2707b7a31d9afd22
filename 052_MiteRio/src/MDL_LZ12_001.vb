' Builds and runs the SQL behind a per-warehouse, per-item stock ledger. GetData returns the dated
' movement lines, and GetZandaka returns opening and closing balances under the same filters. Both
' read their filters from m_Joken, so the caller must fill that Joken first; Initialize gives the
' defaults. GetData wraps the fragments from the SubMakeSql_Get* builders in UNION. Each fragment
' maps one kind of slip onto one shared column layout with its quantity in a slot of its own, and
' the warehouse-movement half is added only when NskData is set. GetZandaka nests SubMakeSql_Rui
' twice, once for movements before the period and once through its end.
Option Strict Off
Option Explicit On

Module MDL_LZ12_001

    '---Declare------------------------------------------------------------

    Dim m_ds As New DataSet

    Public m_JokenSql As New System.Text.StringBuilder

    ''' <summary>
    ''' Filter and layout settings for one report run, read by every SQL builder in this module. An
    ''' empty string field adds no condition anywhere, so a field left at its Initialize value
    ''' widens the result rather than narrowing it.
    ''' </summary>
    Structure Joken

        ''' <summary>
        ''' Cd leaves HIN_KM as '' in every query and sorts by item code. Km fetches HIN_KM from
        ''' M52_HIN and sorts by it after the warehouse and before the item code.
        ''' </summary>
        Dim HinJun As HinNarabi   '品名並び順
        ''' <summary>
        ''' In GetData both bounds go into BETWEEN tests, inclusive at each end. In GetZandaka
        ''' KikanFr is the exclusive upper bound of the pre-period sums and KikanTo the inclusive
        ''' upper bound of the closing sums and of the MAIN pair list.
        ''' </summary>
        Dim KikanFr As String     '期間（FROM）
        Dim KikanTo As String     '期間（TO）
        ''' <summary>
        ''' Exact warehouse match. Each branch tests it against the warehouse that branch reports
        ''' the row under, which is not always the line's SOUKO_CD.
        ''' </summary>
        Dim SoukoCd As String     '倉庫コード
        ''' <summary>
        ''' HinCdFr and HinCdTo bound the item code independently with &gt;= and &lt;=, so either
        ''' may be left empty for an open-ended range. In the completed-goods branch they apply to
        ''' KANSEIHIN_CD.
        ''' </summary>
        Dim HinCdFr As String
        Dim HinCdTo As String
        ''' <summary>
        ''' Read only by SubMakeSql_GetUri: 0 selects the sales line's TANKA, and any other value
        ''' selects the GENTANKA-based price.
        ''' </summary>
        Dim UriTankaKbn As Integer
        ''' <summary>
        ''' Compared with JIGYOU_CD of the warehouse master joined as SO in each branch. Where SO is
        ''' a LEFT JOIN, setting this filter also drops rows with no warehouse master match, because
        ''' a NULL JIGYOU_CD never equals the literal.
        ''' </summary>
        Dim SokJigyouCd As String
        ''' <summary>
        ''' Each of the five HinKbn fields that is set adds an equality test on the HIN_KBN column
        ''' of M52_HIN with the same number, and the tests combine with AND.
        ''' </summary>
        Dim HinKbn1 As String       '品区分１
        Dim HinKbn2 As String       '品区分２
        Dim HinKbn3 As String       '品区分３
        Dim HinKbn4 As String       '品区分４
        Dim HinKbn5 As String       '品区分５
        ''' <summary>
        ''' When True, GetData adds the four D41/D42 warehouse-movement branches to the union. When
        ''' False the ledger holds only purchase, sales and production lines.
        ''' </summary>
        Dim NskData As Boolean

        Dim Jogai_Hassei0 As Boolean
        Dim Jogai_StartZan0 As Boolean
        Dim Jogai_EndZan0 As Boolean
        Dim Jogai_All0 As Boolean

        '================================================================================
        '　機能：クリア処理
        '　備考：
        '================================================================================
        Public Sub Initialize()
            ' Resets every field to the no-filter state. A Joken used without this call has HinJun
            ' Cd (the enum's zero), UriTankaKbn 0 and NskData False, so its sales prices and row
            ' set differ from these defaults.
            Me.HinJun = HinNarabi.Cd  '品名並び順
            Me.KikanFr = ""
            Me.KikanTo = ""
            Me.SoukoCd = ""
            Me.HinCdFr = ""
            Me.HinCdTo = ""
            ' 1 sends SubMakeSql_GetUri to its GENTANKA-based price arm.
            Me.UriTankaKbn = 1
            Me.SokJigyouCd = ""
            Me.HinKbn1 = ""
            Me.HinKbn2 = ""
            Me.HinKbn3 = ""
            Me.HinKbn4 = ""
            Me.HinKbn5 = ""
            ' True includes the warehouse-movement branches in GetData.
            Me.NskData = True

            Me.Jogai_Hassei0 = False
            Me.Jogai_StartZan0 = False
            Me.Jogai_EndZan0 = False
            Me.Jogai_All0 = False


        End Sub
    End Structure
    ''' <summary>
    ''' Cd is the enum's zero value, so a HinJun that was never set behaves as code order.
    ''' </summary>
    Enum HinNarabi
        Cd
        Km
    End Enum
    '---Function-----------------------------------------------------------

    '===============================================================================
    '　機能：帳票データ取得
    '　引数：PO_ds-----データセット
    '　　　：POErrMsg-------エラーメッセージ
    '　戻値：0---------------------------------正常終了
    '　　　：0以外-----------------------------異常終了
    '　備考：
    '===============================================================================
    Function GetData(ByRef PO_ds As DataSet, _
                     ByRef PO_ErrMsg As String) As Integer

        ' Assembles one query from up to eight branches and runs it once through
        ' gcnnMain.ExecuteAdapter into PO_ds. The return value starts at -255 and becomes 0 only
        ' after ExecuteAdapter returns a non-negative result, so both the error exit and the Catch
        ' leave -255 with PO_ErrMsg filled.
        Dim SbLog As New System.Text.StringBuilder
        GetData = -255

        Try

            PO_ErrMsg = ""
            SbLog.Length = 0

            ' Only m_ds is cleared here; PO_ds is handed to ExecuteAdapter as the caller passed
            ' it.
            m_ds.Tables.Clear()

            ' The branches sit inside the derived table ZK so that one ORDER BY can sort the
            ' combined rows. UNION takes column names from the first branch and matches later
            ' branches by position. Every builder must therefore emit the same columns in the same
            ' order, and the NYUSOUKO_CD and SYUSOUKO_CD aliases of the movement branches end up
            ' under ZK.SOUKO_CD.
            SbLog.AppendLine("SELECT ZK.* FROM")
            SbLog.AppendLine(" (")
            SbLog.AppendLine(" (")

            ' Each fragment goes inside its own parentheses, joined by UNION, which also removes
            ' rows identical in every column. DATA_TYPE differs per branch, so such merging can
            ' only happen between rows of the same branch.
            SbLog.AppendLine(SubMakeSql_GetSir)
            SbLog.AppendLine(") ")
            SbLog.AppendLine("UNION  (")

            SbLog.AppendLine(SubMakeSql_GetUri)
            SbLog.AppendLine(") ")
            SbLog.AppendLine("UNION  (")

            ' １０完成品
            SbLog.AppendLine(SubMakeSql_GetPrd_Kansei)
            SbLog.AppendLine(") ")
            SbLog.AppendLine("UNION  (")
            ' １１部品
            SbLog.AppendLine(SubMakeSql_GetPrd_Buhin)
            SbLog.AppendLine(") ")


            ' The D41/D42 branches come last. Leaving them out does not change the column layout,
            ' because every branch emits the same columns.
            If m_Joken.NskData Then

                SbLog.AppendLine("UNION  (")
                SbLog.AppendLine(SubMakeSql_GetNsk_Nyuko)
                SbLog.AppendLine(") ")
                SbLog.AppendLine("UNION  (")

                SbLog.AppendLine(SubMakeSql_GetNsk_Syuko)
                SbLog.AppendLine(") ")


                ' The two transit branches read the same 710 slips as the incoming and outgoing
                ' branches, adding a second pair of rows booked under the header's IDOSOUKO_CD.
                SbLog.AppendLine("UNION  (")
                SbLog.AppendLine(SubMakeSql_GetNsk_KeiyuNyuko)
                SbLog.AppendLine(") ")
                SbLog.AppendLine("UNION  (")

                SbLog.AppendLine(SubMakeSql_GetNsk_KeiyuSyuko)
                SbLog.AppendLine(") ")


            End If

            ' The closing parenthesis and alias finish the derived table, and ORDER BY is appended
            ' after it.
            SbLog.AppendLine(" ) AS ZK ")

            ' In Cd mode HIN_KM is '' in every branch, so it is left out of the sort. Within one
            ' warehouse, item and date, SORT_KEY places purchases (1) first, then sales and
            ' production (2), incoming movements (3), and outgoing and transit rows (4). DEN_NO
            ' and LINE_NO settle ties.
            If m_Joken.HinJun = HinNarabi.Cd Then
                SbLog.AppendLine("ORDER BY ZK.SOUKO_CD, ZK.HIN_CD, ZK.YMD, ZK.SORT_KEY, ZK.DEN_NO, ZK.LINE_NO")
            Else
                ' In this mode HIN_KM is the sort key after the warehouse, followed by HIN_CD.
                ' Items that share a HIN_KM therefore keep their rows apart, each ordered by date
                ' and the later keys.
                SbLog.AppendLine("ORDER BY ZK.SOUKO_CD, ZK.HIN_KM, ZK.HIN_CD, ZK.YMD, ZK.SORT_KEY, ZK.DEN_NO, ZK.LINE_NO")
            End If

            ' A negative result from ExecuteAdapter counts as failure. The fixed message is the
            ' only detail passed back, and the function exits still returning -255.
            If gcnnMain.ExecuteAdapter(SbLog.ToString, PO_ds, "") < 0 Then

                PO_ErrMsg = "商品台帳データの読み込みに失敗しました"
                Exit Function

            End If

            Return 0

        Catch oExcept As Exception

            ' A StackTrace created inside this Catch has GetData as frame 0. The message therefore
            ' names this module and GetData even when the exception came from a SubMakeSql builder
            ' called inside the Try.
            Dim oTrace As New System.Diagnostics.StackTrace
            Dim oFrame As System.Diagnostics.StackFrame
            oFrame = oTrace.GetFrame(0)

            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                        oFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        oFrame.GetMethod.Name()

        End Try

    End Function


    ''' <summary>
    ''' Purchase branch, one row per D32_SIR_BD line with its D31_SIR_HD header. Quantity and amount
    ''' go to SIR_SUR and SIR_JUR, and every other quantity slot is Null. A line appears only when
    ''' its item, the header's supplier, its warehouse and its slip category all have matching rows,
    ''' because those four joins are INNER.
    ''' </summary>
    Function SubMakeSql_GetSir() As String

        Dim SbLog As New System.Text.StringBuilder

        SbLog.Length = 0

        ' SORT_KEY 1 puts purchases ahead of every other movement of the same warehouse, item and
        ' date.
        SbLog.AppendLine("SELECT")
        SbLog.AppendLine(" 1 AS SORT_KEY,")
        SbLog.AppendLine(" '1' AS DATA_TYPE,")
        SbLog.AppendLine(" B.SOUKO_CD, ")
        SbLog.AppendLine(" B.HIN_CD, ")
        ' Km mode fetches HIN_KM so that the outer ORDER BY can use it; IsNull turns a NULL name
        ' into '' so those rows still sort together.
        If m_Joken.HinJun = HinNarabi.Cd Then
            SbLog.AppendLine(" '' AS HIN_KM, ")
        Else
            SbLog.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
        End If
        ' Under the HaitYmd setting, a non-empty HAIT_YMD becomes the row date and an empty one
        ' falls back to DEN_YMD. The WHERE below applies the same choice, so the date that puts a
        ' row in the period is the date shown as YMD.
        If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
            SbLog.AppendLine(" (CASE H.HAIT_YMD WHEN '' THEN H.DEN_YMD ELSE H.HAIT_YMD END) AS YMD, ")
        Else
            SbLog.AppendLine(" H.DEN_YMD AS YMD, ")
        End If


        SbLog.AppendLine(" H.DATA_NO,")
        SbLog.AppendLine(" H.DEN_NO,")
        SbLog.AppendLine(" B.LINE_NO,")
        SbLog.AppendLine(" DN.DENKU_RM,")
        SbLog.AppendLine(" SK.SIRSK_RM AS SAKI_NM,")
        ' TANKA comes from JUR_HAIFU_TANKA when G_TANKA_FL is 'K', and from HAIFU_TANKA for any
        ' other flag, including NULL.
        SbLog.AppendLine(" (CASE WHEN B.G_TANKA_FL = 'K' THEN B.JUR_HAIFU_TANKA ")
        SbLog.AppendLine("       ELSE B.HAIFU_TANKA END) AS TANKA,")
        SbLog.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL,")
        SbLog.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
        SbLog.AppendLine(" B.LOT_NO AS LOT_NO,")
        SbLog.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")
        SbLog.AppendLine(" B.SUR AS SIR_SUR,")
        SbLog.AppendLine(" B.JUR AS SIR_JUR,")
        ' These Null slots keep the union's column count and order; in this branch only the SIR
        ' pair carries values.
        SbLog.AppendLine(" Null AS URI_SUR,")
        SbLog.AppendLine(" Null AS URI_JUR,")
        SbLog.AppendLine(" Null AS NYU_SUR,")
        SbLog.AppendLine(" Null AS NYU_JUR,")
        SbLog.AppendLine(" Null AS SYU_SUR,")
        SbLog.AppendLine(" Null AS SYU_JUR,")
        SbLog.AppendLine(" Null AS ZAN_SUR,")
        SbLog.AppendLine(" Null AS ZAN_JUR,")

        ''↓↓2014.04.10 不具合修正

        SbLog.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ")
        SbLog.AppendLine(" B.BIKOU ")
        SbLog.AppendLine("FROM ")
        SbLog.AppendLine(" D31_SIR_HD AS H ")
        SbLog.AppendLine(" INNER JOIN D32_SIR_BD AS B ON " & _
                         " B.DATA_NO = H.DATA_NO AND " & _
                         "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                         " HN.HIN_CD = B.HIN_CD AND " & _
                         "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The LEFT JOIN keeps lines without an order detail. JYU_NO_LINE_NO then becomes JYU_NO
        ' followed by '-000', because IsNull turns the missing LINE_NO into '' and RIGHT('000' +
        ' '', 3) is '000'. With JB.LINE_NO 7 the suffix is '-007', and with 12 it is '-012'; an
        ' empty or NULL JYU_NO yields ''.
        SbLog.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                         "JB.JDATA_NO = B.JDATA_NO AND " & _
                         "JB.JMEI_SEQ = B.JMEI_SEQ AND " & _
                         "JB.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        SbLog.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        SbLog.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        SbLog.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' A line whose header supplier has no M42_SIRSK row is dropped; its short name becomes
        ' SAKI_NM.
        SbLog.AppendLine(" INNER JOIN M42_SIRSK AS SK ON " & _
                         " SK.SIRSK_CD = H.SIRSK_CD AND " & _
                         "SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                         " SO.SOUKO_CD = B.SOUKO_CD AND " & _
                         "SO.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Only slip categories with non-zero ZAIK_FUGO pass this INNER JOIN. A purchase line whose
        ' DENKU_CD has ZAIK_FUGO 0, or no C06_DENKU row at all, never reaches the ledger.
        SbLog.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                         " DN.ZAIK_FUGO <> 0 AND ")
        SbLog.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND " & _
                         "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Every optional condition ends in AND, and the unconditional KAISYA_CD test at the end
        ' closes the chain, so the WHERE stays valid whichever filters are empty. Filter values
        ' pass through Com06_ForSql before being placed between quotes.
        SbLog.AppendLine("WHERE")
        If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
            ' Each header is tested on exactly one date: DEN_YMD when HAIT_YMD is empty, HAIT_YMD
            ' otherwise. Both ranges include KikanFr and KikanTo themselves.
            SbLog.AppendLine(" ((H.HAIT_YMD = '' AND " & _
                             " (H.DEN_YMD  BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "')) OR " & _
                             "(H.HAIT_YMD <> '' AND " & _
                             "(H.HAIT_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "'))) AND ")
        Else
            SbLog.AppendLine(" (H.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
        End If
        If m_Joken.SoukoCd <> "" Then
            SbLog.AppendLine(" B.SOUKO_CD = '" & Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
        End If

        ' Filters on the business unit of the warehouse master SO, matched on the line's SOUKO_CD.
        If m_Joken.SokJigyouCd <> "" Then
            SbLog.AppendLine(" SO.JIGYOU_CD = '" & Com06_ForSql(m_Joken.SokJigyouCd, False) & "' AND")
        End If

        ' The item range is applied to the line's HIN_CD.
        If m_Joken.HinCdFr <> "" Then
            SbLog.AppendLine(" B.HIN_CD >= '" & Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
        End If

        If m_Joken.HinCdTo <> "" Then
            SbLog.AppendLine(" B.HIN_CD <= '" & Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
        End If

        ' These tests use the item master HN, joined on the line's HIN_CD.
        If m_Joken.HinKbn1 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN4 = '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
        End If
        ' H.KAISYA_CD closes the chain; every joined table is already tied to gstrKaiCd in its ON
        ' clause.
        SbLog.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SbLog.ToString

    End Function

    ''' <summary>
    ''' Sales branch. It has the shape of the purchase branch over D11_URI_HD and D12_URI_BD, with
    ''' the customer short name from M32_TOKSK as SAKI_NM and quantity and amount in URI_SUR and
    ''' URI_JUR.
    ''' </summary>
    Function SubMakeSql_GetUri() As String

        Dim SbLog As New System.Text.StringBuilder

        SbLog.Length = 0

        SbLog.AppendLine("SELECT")
        ' SORT_KEY 2 is shared with both production branches, so on the same date sales follow
        ' purchases, and DEN_NO and LINE_NO order rows that share the key.
        SbLog.AppendLine(" 2 AS SORT_KEY,")
        SbLog.AppendLine(" '5' AS DATA_TYPE,")
        SbLog.AppendLine(" B.SOUKO_CD, ")
        SbLog.AppendLine(" B.HIN_CD, ")
        If m_Joken.HinJun = HinNarabi.Cd Then
            SbLog.AppendLine(" '' AS HIN_KM, ")
        Else
            SbLog.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
        End If


        ' Same date choice as the purchase branch, using the sales header's HAIT_YMD and DEN_YMD.
        If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
            SbLog.AppendLine(" (CASE H.HAIT_YMD WHEN '' THEN H.DEN_YMD ELSE H.HAIT_YMD END) AS YMD, ")
        Else
            SbLog.AppendLine(" H.DEN_YMD AS YMD, ")
        End If


        SbLog.AppendLine(" H.DATA_NO,")
        SbLog.AppendLine(" H.DEN_NO,")
        SbLog.AppendLine(" B.LINE_NO,")
        SbLog.AppendLine(" DN.DENKU_RM,")
        SbLog.AppendLine(" TK.TOKSK_RM AS SAKI_NM,")
        ' Any UriTankaKbn other than 0 takes the else arm. There, when TAX_PROC_FL is 2, GENTANKA
        ' is multiplied by 100 and divided by 100 + ZEIRIT: GENTANKA 1100 with ZEIRIT 10 gives
        ' 1100 * 100 / 110 = 1000. Other TAX_PROC_FL values pass GENTANKA through. In the 0 arm,
        ' G_TANKA_FL carries the line's TANKA_FL instead.
        If m_Joken.UriTankaKbn = 0 Then       '仕切単価区分（０：売上、１：売上原価）
            SbLog.AppendLine(" B.TANKA AS TANKA,")
            SbLog.AppendLine(" B.TANKA_FL AS G_TANKA_FL,")
        Else
            SbLog.AppendLine(" CASE H.TAX_PROC_FL WHEN 2 THEN  ")
            SbLog.AppendLine(" ( ( B.GENTANKA * 100) / (100 + B.ZEIRIT) ) ")
            SbLog.AppendLine(" ELSE B.GENTANKA END AS TANKA,")
            SbLog.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL,")
        End If

        SbLog.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
        SbLog.AppendLine(" B.LOT_NO AS LOT_NO,")
        SbLog.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")
        SbLog.AppendLine(" Null AS SIR_SUR,")
        SbLog.AppendLine(" Null AS SIR_JUR,")
        SbLog.AppendLine(" B.SUR AS URI_SUR,")
        SbLog.AppendLine(" B.JUR AS URI_JUR,")
        SbLog.AppendLine(" Null AS NYU_SUR,")
        SbLog.AppendLine(" Null AS NYU_JUR,")
        SbLog.AppendLine(" Null AS SYU_SUR,")
        SbLog.AppendLine(" Null AS SYU_JUR,")
        SbLog.AppendLine(" Null AS ZAN_SUR,")
        SbLog.AppendLine(" Null AS ZAN_JUR,")
        ''↓↓2014.04.10 不具合修正
        SbLog.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ")
        SbLog.AppendLine(" B.BIKOU ")
        SbLog.AppendLine("FROM ")
        SbLog.AppendLine(" D11_URI_HD AS H ")
        SbLog.AppendLine(" INNER JOIN D12_URI_BD AS B ON " & _
                         " B.DATA_NO = H.DATA_NO AND " & _
                         "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                         " HN.HIN_CD = B.HIN_CD AND " & _
                         "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                          "JB.JDATA_NO = B.JDATA_NO AND " & _
                          "JB.JMEI_SEQ = B.JMEI_SEQ AND " & _
                          "JB.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        SbLog.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        SbLog.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        SbLog.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' A sales line whose header customer has no M32_TOKSK row is dropped.
        SbLog.AppendLine(" INNER JOIN M32_TOKSK AS TK ON " & _
                         " TK.TOKSK_CD = H.TOKSK_CD AND " & _
                         "TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                         " SO.SOUKO_CD = B.SOUKO_CD AND " & _
                         "SO.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Only categories with non-zero ZAIK_FUGO pass, as in the purchase branch.
        SbLog.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                         " DN.ZAIK_FUGO <> 0 AND ")
        SbLog.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND " & _
                         "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Same period rule and filter chain as the purchase branch, applied to the sales header
        ' and lines.
        SbLog.AppendLine("WHERE")
        If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
            SbLog.AppendLine(" ((H.HAIT_YMD = '' AND " & _
                             " (H.DEN_YMD  BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "')) OR " & _
                             "(H.HAIT_YMD <> '' AND " & _
                             "(H.HAIT_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "'))) AND ")
        Else
            SbLog.AppendLine(" (H.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
        End If
        If m_Joken.SoukoCd <> "" Then
            SbLog.AppendLine(" B.SOUKO_CD = '" & Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
        End If
        If m_Joken.SokJigyouCd <> "" Then
            SbLog.AppendLine(" SO.JIGYOU_CD = '" & Com06_ForSql(m_Joken.SokJigyouCd, False) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            SbLog.AppendLine(" B.HIN_CD >= '" & Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            SbLog.AppendLine(" B.HIN_CD <= '" & Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
        End If

        If m_Joken.HinKbn1 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN4= '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
        End If

        SbLog.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SbLog.ToString

    End Function


    ''' <summary>
    ''' Completed-goods branch, one row per D61_PRD_HD header in state 2, dated END_YMD. It reports
    ''' KANSEIHIN_CD as the item and puts the header quantity in NYU_SUR and NYU_JUR, so finished
    ''' output shows as stock entering H.SOUKO_CD.
    ''' </summary>
    Function SubMakeSql_GetPrd_Kansei() As String

        Dim SbLog As New System.Text.StringBuilder

        SbLog.Length = 0

        SbLog.AppendLine("SELECT")
        SbLog.AppendLine(" 2 AS SORT_KEY,")
        ' 'A10' is both this branch's DATA_TYPE and the fixed category used for DENKU_RM below.
        SbLog.AppendLine(" 'A10' AS DATA_TYPE,")
        SbLog.AppendLine(" H.SOUKO_CD, ")
        SbLog.AppendLine(" H.KANSEIHIN_CD AS HIN_CD, ")

        If m_Joken.HinJun = HinNarabi.Cd Then
            SbLog.AppendLine(" '' AS HIN_KM, ")
        Else
            SbLog.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
        End If
        ' END_YMD serves as both the row date and the period test; the HaitYmd setting plays no
        ' part in either production branch.
        SbLog.AppendLine(" H.END_YMD AS YMD, ")

        SbLog.AppendLine(" H.DATA_NO,")
        SbLog.AppendLine(" H.DEN_NO,")
        ' A header has no line number, so LINE_NO is fixed at 1 to keep the union's layout and the
        ' sort key filled.
        SbLog.AppendLine(" 1 AS LINE_NO,")
        SbLog.AppendLine(" DN.DENKU_RM,")


        ' SAKI_NM is the production warehouse's own short name.
        SbLog.AppendLine(" SO.SOUKO_RM AS SAKI_NM,")

        SbLog.AppendLine(" H.TANKA AS TANKA,")
        SbLog.AppendLine(" H.G_TANKA_FL AS G_TANKA_FL,")
        SbLog.AppendLine(" H.LOT_RENBAN AS LOT_RENBAN,")
        SbLog.AppendLine(" H.LOT_NO AS LOT_NO,")
        SbLog.AppendLine(" H.SELL_BY_YMD AS SELL_BY_YMD,")

        SbLog.AppendLine(" Null AS SIR_SUR,")
        SbLog.AppendLine(" Null AS SIR_JUR,")
        SbLog.AppendLine(" Null AS URI_SUR,")
        SbLog.AppendLine(" Null AS URI_JUR,")
        SbLog.AppendLine(" H.SUR AS NYU_SUR,")
        SbLog.AppendLine(" H.JUR AS NYU_JUR,")
        SbLog.AppendLine(" Null AS SYU_SUR,")
        SbLog.AppendLine(" Null AS SYU_JUR,")
        SbLog.AppendLine(" Null AS ZAN_SUR,")
        SbLog.AppendLine(" Null AS ZAN_JUR,")
        ''↓↓2014.04.10 不具合修正
        SbLog.AppendLine(" (CASE WHEN H.JYU_NO <> '' THEN H.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ")
        ' The production header has no BIKOU in this query, so '' fills the slot.
        SbLog.AppendLine(" '' AS BIKOU ")
        SbLog.AppendLine("FROM ")
        SbLog.AppendLine(" D61_PRD_HD AS H ")

        SbLog.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                        " HN.HIN_CD = H.KANSEIHIN_CD AND " & _
                        "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The order-detail join reads JDATA_NO and JMEI_SEQ from the header here, because this
        ' branch has no line table.
        SbLog.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                          "JB.JDATA_NO = H.JDATA_NO AND " & _
                          "JB.JMEI_SEQ = H.JMEI_SEQ AND " & _
                          "JB.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        SbLog.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        SbLog.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        SbLog.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                         " SO.SOUKO_CD = H.SOUKO_CD AND " & _
                         "SO.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' DENKU_RM comes from category 'A10' for every row, and this join has no ZAIK_FUGO
        ' condition. If C06_DENKU has no 'A10' row for the company, the INNER JOIN yields no
        ' completed-goods rows at all.
        SbLog.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        SbLog.AppendLine(" DN.DENKU_CD = 'A10' AND " & _
                         "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine("WHERE")


        ' Only headers in state 2 are listed, while the component branch accepts state 1 and
        ' above. A production in state 1 therefore shows its component consumption but not yet its
        ' output.
        SbLog.AppendLine(" H.PRD_STATE = " & CStr(2) & " AND ")
        SbLog.AppendLine(" (H.END_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")

        If m_Joken.SoukoCd <> "" Then
            SbLog.AppendLine(" H.SOUKO_CD = '" & Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
        End If

        If m_Joken.SokJigyouCd <> "" Then
            SbLog.AppendLine(" SO.JIGYOU_CD = '" & Com06_ForSql(m_Joken.SokJigyouCd, False) & "' AND")
        End If

        ' The item range is applied to the finished item code KANSEIHIN_CD.
        If m_Joken.HinCdFr <> "" Then
            SbLog.AppendLine(" H.KANSEIHIN_CD >= '" & Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
        End If

        If m_Joken.HinCdTo <> "" Then
            SbLog.AppendLine(" H.KANSEIHIN_CD <= '" & Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
        End If

        If m_Joken.HinKbn1 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN4= '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
        End If
        SbLog.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SbLog.ToString

    End Function

    ''' <summary>
    ''' Component branch, one row per D62_PRD_BD line of a production header in state 1 or higher,
    ''' dated the header's START_YMD, with quantity in SYU_SUR and SYU_JUR as stock leaving
    ''' B.SOUKO_CD. This branch dates by START_YMD and the completed-goods branch by END_YMD, so one
    ''' production can place its components and its output in different periods.
    ''' </summary>
    Function SubMakeSql_GetPrd_Buhin() As String

        Dim SbLog As New System.Text.StringBuilder

        SbLog.Length = 0

        SbLog.AppendLine("SELECT")
        SbLog.AppendLine(" 2 AS SORT_KEY,")
        ' 'A11' marks component rows in DATA_TYPE; DENKU_RM still comes from each line's own
        ' DENKU_CD.
        SbLog.AppendLine(" 'A11' AS DATA_TYPE,")
        SbLog.AppendLine(" B.SOUKO_CD, ")
        SbLog.AppendLine(" B.HIN_CD, ")

        If m_Joken.HinJun = HinNarabi.Cd Then
            SbLog.AppendLine(" '' AS HIN_KM, ")
        Else
            SbLog.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
        End If
        SbLog.AppendLine(" H.START_YMD AS YMD, ")

        SbLog.AppendLine(" H.DATA_NO,")
        SbLog.AppendLine(" H.DEN_NO,")
        SbLog.AppendLine(" B.LINE_NO,")
        SbLog.AppendLine(" DN.DENKU_RM,")


        ' SAKI_NM is the short name of the line's warehouse.
        SbLog.AppendLine(" SO.SOUKO_RM AS SAKI_NM,")

        SbLog.AppendLine(" B.TANKA AS TANKA,")
        SbLog.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL,")
        SbLog.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
        SbLog.AppendLine(" B.LOT_NO AS LOT_NO,")
        SbLog.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")

        SbLog.AppendLine(" Null AS SIR_SUR,")
        SbLog.AppendLine(" Null AS SIR_JUR,")
        SbLog.AppendLine(" Null AS URI_SUR,")
        SbLog.AppendLine(" Null AS URI_JUR,")
        SbLog.AppendLine(" Null AS NYU_SUR,")
        SbLog.AppendLine(" Null AS NYU_JUR,")
        SbLog.AppendLine(" B.SUR AS SYU_SUR,")
        SbLog.AppendLine(" B.JUR AS SYU_JUR,")
        SbLog.AppendLine(" Null AS ZAN_SUR,")
        SbLog.AppendLine(" Null AS ZAN_JUR,")
        ''↓↓2014.04.10 不具合修正
        SbLog.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ")
        SbLog.AppendLine(" B.BIKOU ")
        SbLog.AppendLine("FROM ")
        SbLog.AppendLine(" D61_PRD_HD AS H ")

        SbLog.AppendLine(" INNER JOIN D62_PRD_BD AS B ON " & _
                        " B.DATA_NO = H.DATA_NO AND " & _
                        "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                        " HN.HIN_CD = B.HIN_CD AND " & _
                        "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                          "JB.JDATA_NO = B.JDATA_NO AND " & _
                          "JB.JMEI_SEQ = B.JMEI_SEQ AND " & _
                          "JB.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        SbLog.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        SbLog.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        SbLog.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                         " SO.SOUKO_CD = B.SOUKO_CD AND " & _
                         "SO.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Component lines need a category with non-zero ZAIK_FUGO, unlike the header row of the
        ' completed-goods branch.
        SbLog.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                         " DN.ZAIK_FUGO <> 0 AND ")
        SbLog.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND " & _
                         "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine("WHERE")

        ' The test takes state 1 and every higher state, including the state 2 read by the
        ' completed-goods branch.
        SbLog.AppendLine(" H.PRD_STATE >= " & CStr(1) & " AND ")
        SbLog.AppendLine(" (H.START_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")

        If m_Joken.SoukoCd <> "" Then
            SbLog.AppendLine(" B.SOUKO_CD = '" & Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
        End If

        If m_Joken.SokJigyouCd <> "" Then
            SbLog.AppendLine(" SO.JIGYOU_CD = '" & Com06_ForSql(m_Joken.SokJigyouCd, False) & "' AND")
        End If

        If m_Joken.HinCdFr <> "" Then
            SbLog.AppendLine(" B.HIN_CD >= '" & Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
        End If

        If m_Joken.HinCdTo <> "" Then
            SbLog.AppendLine(" B.HIN_CD <= '" & Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
        End If

        If m_Joken.HinKbn1 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN4= '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
        End If
        SbLog.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SbLog.ToString

    End Function


    '　入庫
    Function SubMakeSql_GetNsk_Nyuko() As String

        ' Incoming-movement branch over D41_NYUSYU_HD and D42_NYUSYU_BD lines with category 710 or
        ' 711, dated IN_YMD, with quantity in NYU_SUR and NYU_JUR. The row's warehouse is the
        ' header's NYUSOUKO_CD, except under a '714' header, where each line's own SOUKO_CD is
        ' used. This branch reads no order link, so JYU_NO_LINE_NO is ''.
        Dim SbLog As New System.Text.StringBuilder

        SbLog.Length = 0

        SbLog.AppendLine("SELECT")
        ' SORT_KEY 3 puts incoming movements after purchases, sales and production of the same
        ' warehouse, item and date.
        SbLog.AppendLine(" 3 AS SORT_KEY,")
        SbLog.AppendLine(" '711' AS DATA_TYPE,")
        ' The NYUSOUKO_CD alias is ignored by the union, which names this column SOUKO_CD after
        ' the purchase branch.
        SbLog.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.NYUSOUKO_CD END AS NYUSOUKO_CD, ")
        SbLog.AppendLine(" B.HIN_CD, ")

        If m_Joken.HinJun = HinNarabi.Cd Then
            SbLog.AppendLine(" '' AS HIN_KM, ")
        Else
            SbLog.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
        End If
        SbLog.AppendLine(" H.IN_YMD AS YMD, ")

        SbLog.AppendLine(" H.DATA_NO,")
        SbLog.AppendLine(" H.DEN_NO,")
        SbLog.AppendLine(" B.LINE_NO,")
        SbLog.AppendLine(" DN.DENKU_RM,")
        ' Under a 714 header SAKI_NM is the stock-transfer label. Otherwise a 710 line names its
        ' source warehouse from SO_SYU ('received from …'), with IsNull keeping the text when that
        ' warehouse has no master row, and a 711 line gets the plain incoming label.
        SbLog.AppendLine(" CASE H.DENKU_CD WHEN 714 THEN '（在庫振替）' ELSE")
        SbLog.AppendLine(" (CASE B.DENKU_CD  WHEN '710' " & _
                         "THEN '（' + IsNull(SO_SYU.SOUKO_RM, '') +'から入庫）'  " & _
                         "ELSE '（入庫）' END) END AS SAKI_NM, ")
        ' TANKA is TANKA_JUR when G_TANKA_FL is 'K', and TANKA otherwise.
        SbLog.AppendLine(" (CASE WHEN B.G_TANKA_FL = 'K' THEN B.TANKA_JUR ")
        SbLog.AppendLine("       ELSE B.TANKA END ) AS TANKA,")
        SbLog.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL,")
        SbLog.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
        SbLog.AppendLine(" B.LOT_NO AS LOT_NO,")
        SbLog.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")

        ''----------------------------
        ''2009.12.14
        SbLog.AppendLine(" Null AS SIR_SUR,")
        SbLog.AppendLine(" Null AS SIR_JUR,")
        ''----------------------------
        SbLog.AppendLine(" Null AS URI_SUR,")
        SbLog.AppendLine(" Null AS URI_JUR,")


        SbLog.AppendLine(" B.SUR AS NYU_SUR,")
        SbLog.AppendLine(" B.JUR AS NYU_JUR,")
        SbLog.AppendLine(" Null AS SYU_SUR,")
        SbLog.AppendLine(" Null AS SYU_JUR,")
        ''----------------------------
        ''2009.12.14
        ''↓↓2014.04.10 不具合修正
        SbLog.AppendLine(" Null AS ZAN_SUR,")
        SbLog.AppendLine(" Null AS ZAN_JUR,")
        SbLog.AppendLine(" '' AS JYU_NO_LINE_NO,")
        ''----------------------------
        SbLog.AppendLine(" B.BIKOU ")
        SbLog.AppendLine("FROM ")
        SbLog.AppendLine(" D41_NYUSYU_HD AS H ")

        SbLog.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
                         " B.DATA_NO = H.DATA_NO AND " & _
                         "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                         " HN.HIN_CD = B.HIN_CD AND " & _
                         "HN.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        SbLog.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        SbLog.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        SbLog.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' SO is joined on the header's NYUSOUKO_CD and only feeds the SokJigyouCd filter, even
        ' under '714' headers whose reported warehouse comes from the line. Its KAISYA_CD is
        ' matched to the header's, which the WHERE fixes to gstrKaiCd.
        SbLog.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON " & _
                         " SO.SOUKO_CD = H.NYUSOUKO_CD AND " & _
                         "SO.KAISYA_CD = H.KAISYA_CD ")
        ' SO_SYU supplies the source warehouse name for 710 lines; the LEFT JOIN keeps the line
        ' when that warehouse has no master row.
        SbLog.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " & _
                         " SO_SYU.SOUKO_CD = H.SYUSOUKO_CD AND " & _
                         "SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                         " DN.ZAIK_FUGO <> 0 AND ")
        SbLog.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND " & _
                         "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine("WHERE")

        ' Only 710 and 711 count as incoming. A 710 line is also read by the outgoing branch, once
        ' for each warehouse, so a transfer both leaves its source and enters its destination.
        SbLog.AppendLine(" (B.DENKU_CD= '710' OR ")
        SbLog.AppendLine("  B.DENKU_CD= '711') AND ")

        SbLog.AppendLine(" (H.IN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
        If m_Joken.SoukoCd <> "" Then
            ' The CASE is repeated because a WHERE clause cannot refer to a SELECT alias. The
            ' warehouse filter therefore matches the same warehouse the row is reported under.
            SbLog.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.NYUSOUKO_CD END" & _
                                                            " ='" & Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
        End If

        If m_Joken.SokJigyouCd <> "" Then
            SbLog.AppendLine(" SO.JIGYOU_CD = '" & Com06_ForSql(m_Joken.SokJigyouCd, False) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            SbLog.AppendLine(" B.HIN_CD >= '" & Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            SbLog.AppendLine(" B.HIN_CD <= '" & Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
        End If

        If m_Joken.HinKbn1 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN4= '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
        End If
        SbLog.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SbLog.ToString

    End Function

    '　出庫
    Function SubMakeSql_GetNsk_Syuko() As String

        ' Outgoing-movement branch for lines with category 710, 712 or 713, dated OUT_YMD, with
        ' quantity in SYU_SUR and SYU_JUR. The warehouse is the header's SYUSOUKO_CD or, under a
        ' '714' header, the line's SOUKO_CD. A 710 line appears here at its source warehouse and
        ' in the incoming branch at its destination.
        Dim SbLog As New System.Text.StringBuilder

        SbLog.Length = 0

        SbLog.AppendLine("SELECT")
        ' SORT_KEY 4 puts outgoing rows last among the same warehouse, item and date, alongside
        ' both transit branches.
        SbLog.AppendLine(" 4 AS SORT_KEY,")
        SbLog.AppendLine(" '712' AS DATA_TYPE,")
        ' As in the incoming branch, the alias is ignored and the column lands under ZK.SOUKO_CD.
        SbLog.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.SYUSOUKO_CD END AS SYUSOUKO_CD, ")
        SbLog.AppendLine(" B.HIN_CD, ")

        If m_Joken.HinJun = HinNarabi.Cd Then
            SbLog.AppendLine(" '' AS HIN_KM, ")
        Else
            SbLog.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
        End If

        SbLog.AppendLine(" H.OUT_YMD AS YMD, ")

        SbLog.AppendLine(" H.DATA_NO,")
        SbLog.AppendLine(" H.DEN_NO,")
        SbLog.AppendLine(" B.LINE_NO,")
        SbLog.AppendLine(" DN.DENKU_RM,")
        ' Under a 714 header SAKI_NM is the transfer label. Otherwise a 710 line names its
        ' destination from SO_NYU ('issued to …'), 712 gets the plain outgoing label, and any
        ' other code gets the inventory-difference label; the WHERE limits that last case to 713.
        SbLog.AppendLine(" CASE H.DENKU_CD WHEN 714 THEN '（在庫振替）' ELSE")
        SbLog.AppendLine(" (CASE B.DENKU_CD  WHEN '710' " & _
                         "THEN '（' + IsNull(SO_NYU.SOUKO_RM,'') +'へ出庫）'  " & _
                         "WHEN '712' THEN '（出庫）'  ELSE '（棚卸差異）' END) END AS SAKI_NM, ")
        ' Same price rule as the incoming branch: TANKA_JUR for flag 'K', TANKA otherwise.
        SbLog.AppendLine(" (CASE WHEN B.G_TANKA_FL = 'K' THEN B.TANKA_JUR ")
        SbLog.AppendLine("       ELSE B.TANKA END ) AS TANKA,")
        SbLog.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL,")
        SbLog.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
        SbLog.AppendLine(" B.LOT_NO AS LOT_NO,")
        SbLog.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")

        ''----------------------------
        ''2009.12.14-----------------
        SbLog.AppendLine(" Null AS SIR_SUR,")
        SbLog.AppendLine(" Null AS SIR_JUR,")
        ''----------------------------
        SbLog.AppendLine(" Null AS URI_SUR,")
        SbLog.AppendLine(" Null AS URI_JUR,")
        SbLog.AppendLine(" Null AS NYU_SUR,")
        SbLog.AppendLine(" Null AS NYU_JUR,")
        SbLog.AppendLine(" B.SUR AS SYU_SUR, ")
        SbLog.AppendLine(" B.JUR AS SYU_JUR, ")


        SbLog.AppendLine(" Null AS ZAN_SUR,")
        SbLog.AppendLine(" Null AS ZAN_JUR,")
        ''----------------------------
        SbLog.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ")
        SbLog.AppendLine(" B.BIKOU ")
        SbLog.AppendLine("FROM ")
        SbLog.AppendLine(" D41_NYUSYU_HD AS H ")
        SbLog.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
                         " B.DATA_NO = H.DATA_NO AND " & _
                         "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                         " HN.HIN_CD = B.HIN_CD AND " & _
                         "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                          "JB.JDATA_NO = B.JDATA_NO AND " & _
                          "JB.JMEI_SEQ = B.JMEI_SEQ AND " & _
                          "JB.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        SbLog.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        SbLog.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        SbLog.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' SO is joined on the header's SYUSOUKO_CD and only feeds the SokJigyouCd filter. Its
        ' KAISYA_CD is matched to B.KAISYA_CD, which the join to B fixes to gstrKaiCd.
        SbLog.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON " & _
                         " SO.SOUKO_CD = H.SYUSOUKO_CD AND " & _
                         "SO.KAISYA_CD = B.KAISYA_CD ")

        SbLog.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NYU ON " & _
                         " SO_NYU.SOUKO_CD = H.NYUSOUKO_CD AND " & _
                         "SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                         " DN.ZAIK_FUGO <> 0 AND ")
        SbLog.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND " & _
                         "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine("WHERE")

        ' 710 transfers, 712 outgoing movements and 713 inventory differences all reduce the
        ' warehouse shown on the row.
        SbLog.AppendLine(" (B.DENKU_CD= '710' OR ")
        SbLog.AppendLine("  B.DENKU_CD= '712' OR ")
        SbLog.AppendLine("  B.DENKU_CD= '713') AND ")


        SbLog.AppendLine(" (H.OUT_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")


        If m_Joken.SoukoCd <> "" Then

            ' The CASE repeats the SELECT expression so the warehouse filter tests the reported
            ' warehouse.
            SbLog.AppendLine(" CASE H.DENKU_CD WHEN '714' THEN B.SOUKO_CD ELSE H.SYUSOUKO_CD END" & _
                                                        " ='" & Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
        End If

        If m_Joken.SokJigyouCd <> "" Then
            SbLog.AppendLine(" SO.JIGYOU_CD = '" & Com06_ForSql(m_Joken.SokJigyouCd, False) & "' AND")
        End If

        If m_Joken.HinCdFr <> "" Then
            SbLog.AppendLine(" B.HIN_CD >= '" & Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            SbLog.AppendLine(" B.HIN_CD <= '" & Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN4= '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
        End If
        SbLog.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SbLog.ToString

    End Function

    ''' <summary>
    ''' Transit-in branch. For each 710 line whose header IN_YMD and OUT_YMD differ, it books an
    ''' incoming row at the header's IDOSOUKO_CD, dated OUT_YMD. The transit-out branch books the
    ''' same quantity out of IDOSOUKO_CD on IN_YMD, so the stock sits in that warehouse between
    ''' dispatch and arrival. Lines whose two dates are equal get no transit rows.
    ''' </summary>
    Function SubMakeSql_GetNsk_KeiyuNyuko() As String

        Dim SbLog As New System.Text.StringBuilder

        SbLog.Length = 0

        SbLog.AppendLine("SELECT")
        ' SORT_KEY 4 sorts this incoming transit row with the outgoing group, after ordinary
        ' incoming rows of the same day.
        SbLog.AppendLine(" 4 AS SORT_KEY,")
        SbLog.AppendLine(" '711_KeiyuIn' AS DATA_TYPE,")
        ' IDOSOUKO_CD becomes the union's SOUKO_CD, so the row groups under the transit warehouse.
        SbLog.AppendLine(" H.IDOSOUKO_CD AS SOUKO_CD, ")
        SbLog.AppendLine(" B.HIN_CD, ")

        If m_Joken.HinJun = HinNarabi.Cd Then
            SbLog.AppendLine(" '' AS HIN_KM, ")
        Else
            SbLog.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
        End If

        ' Dated OUT_YMD: goods enter the transit warehouse on the day they leave the source.
        SbLog.AppendLine(" H.OUT_YMD AS YMD, ")

        SbLog.AppendLine(" H.DATA_NO,")
        SbLog.AppendLine(" H.DEN_NO,")
        SbLog.AppendLine(" B.LINE_NO,")
        SbLog.AppendLine(" DN.DENKU_RM,")
        ' SAKI_NM shows 'source→destination' under the transit-in label, and IsNull keeps the
        ' label readable when either warehouse has no master row.
        SbLog.AppendLine(" '経由入(' + IsNull(SO_SYU.SOUKO_RM, '') + '→' + IsNull(SO_NYU.SOUKO_RM, '') +')' AS SAKI_NM, ")
        ' Both arms yield B.TANKA, so TANKA here does not depend on G_TANKA_FL.
        SbLog.AppendLine(" (CASE WHEN B.G_TANKA_FL = 'K' THEN B.TANKA ")
        SbLog.AppendLine("       ELSE B.TANKA END ) AS TANKA,")
        SbLog.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL,")
        SbLog.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
        SbLog.AppendLine(" B.LOT_NO AS LOT_NO,")
        SbLog.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")

        ''----------------------------
        ''2009.12.14
        SbLog.AppendLine(" Null AS SIR_SUR,")
        SbLog.AppendLine(" Null AS SIR_JUR,")
        ''----------------------------
        SbLog.AppendLine(" Null AS URI_SUR,")
        SbLog.AppendLine(" Null AS URI_JUR,")


        SbLog.AppendLine(" B.SUR AS NYU_SUR,")
        SbLog.AppendLine(" B.JUR AS NYU_JUR,")
        SbLog.AppendLine(" Null AS SYU_SUR, ")
        SbLog.AppendLine(" Null AS SYU_JUR, ")
        ''----------------------------
        ''2009.12.14
        SbLog.AppendLine(" Null AS ZAN_SUR,")
        SbLog.AppendLine(" Null AS ZAN_JUR,")
        ''----------------------------

        SbLog.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ")
        SbLog.AppendLine(" B.BIKOU ")
        SbLog.AppendLine("FROM ")
        SbLog.AppendLine(" D41_NYUSYU_HD AS H ")

        SbLog.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
                         " B.DATA_NO = H.DATA_NO AND " & _
                         "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                         " HN.HIN_CD = B.HIN_CD AND " & _
                         "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                          "JB.JDATA_NO = B.JDATA_NO AND " & _
                          "JB.JMEI_SEQ = B.JMEI_SEQ AND " & _
                          "JB.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        SbLog.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        SbLog.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        SbLog.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")


        ' INNER JOIN on IDOSOUKO_CD: a header whose IDOSOUKO_CD has no M50_SOUKO row yields no
        ' transit rows, and SO.JIGYOU_CD is the business unit of the transit warehouse.
        SbLog.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                         " SO.SOUKO_CD = H.IDOSOUKO_CD AND " & _
                         "SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Like the outgoing half, these LEFT JOINs keep rows whose source or destination warehouse
        ' has no master row.
        SbLog.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " & _
                         " SO_SYU.SOUKO_CD = H.SYUSOUKO_CD AND " & _
                         "SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NYU ON " & _
                         " SO_NYU.SOUKO_CD = H.NYUSOUKO_CD AND " & _
                         "SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                         " DN.ZAIK_FUGO <> 0 AND ")
        SbLog.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND " & _
                         "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine("WHERE")

        ' Category 710 only, and only when arrival and dispatch fall on different dates.
        SbLog.AppendLine(" B.DENKU_CD= '710' AND ")
        SbLog.AppendLine(" H.IN_YMD <> H.OUT_YMD AND ")

        ' The period is tested on DEN_YMD, not on the OUT_YMD shown as YMD, so a transit row can
        ' carry a YMD outside the requested period.
        SbLog.AppendLine(" (H.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")


        If m_Joken.SoukoCd <> "" Then
            ' The warehouse filter tests IDOSOUKO_CD, the warehouse the row is reported under.
            SbLog.AppendLine(" H.IDOSOUKO_CD = '" & Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
        End If

        If m_Joken.SokJigyouCd <> "" Then
            SbLog.AppendLine(" SO.JIGYOU_CD = '" & Com06_ForSql(m_Joken.SokJigyouCd, False) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            SbLog.AppendLine(" B.HIN_CD >= '" & Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            SbLog.AppendLine(" B.HIN_CD <= '" & Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
        End If

        If m_Joken.HinKbn1 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN4= '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
        End If

        SbLog.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SbLog.ToString

    End Function

    ''' <summary>
    ''' Transit-out branch, the counterpart of the transit-in branch. It reads the same 710 lines
    ''' and books their quantity out of IDOSOUKO_CD in SYU_SUR and SYU_JUR, dated IN_YMD, the day
    ''' the goods reach the destination.
    ''' </summary>
    Function SubMakeSql_GetNsk_KeiyuSyuko() As String

        Dim SbLog As New System.Text.StringBuilder

        SbLog.Length = 0

        SbLog.AppendLine("SELECT")
        SbLog.AppendLine(" 4 AS SORT_KEY,")
        SbLog.AppendLine(" '712_KeiyuOut' AS DATA_TYPE,")
        ' As in transit-in, the row is reported under the transit warehouse.
        SbLog.AppendLine(" H.IDOSOUKO_CD AS SOUKO_CD, ")
        SbLog.AppendLine(" B.HIN_CD, ")

        If m_Joken.HinJun = HinNarabi.Cd Then
            SbLog.AppendLine(" '' AS HIN_KM, ")
        Else
            SbLog.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
        End If

        ' Dated IN_YMD: goods leave the transit warehouse on the day they arrive at the
        ' destination.
        SbLog.AppendLine(" H.IN_YMD AS YMD, ")

        SbLog.AppendLine(" H.DATA_NO,")
        SbLog.AppendLine(" H.DEN_NO,")
        SbLog.AppendLine(" B.LINE_NO,")
        SbLog.AppendLine(" DN.DENKU_RM,")
        ' Same 'source→destination' text as transit-in, under the transit-out label.
        SbLog.AppendLine(" '経由出(' + IsNull(SO_SYU.SOUKO_RM, '') + '→' + IsNull(SO_NYU.SOUKO_RM, '') +')' AS SAKI_NM, ")
        ' Both arms yield B.TANKA, as in transit-in.
        SbLog.AppendLine(" (CASE WHEN B.G_TANKA_FL = 'K' THEN B.TANKA ")
        SbLog.AppendLine("       ELSE B.TANKA END ) AS TANKA,")
        SbLog.AppendLine(" B.G_TANKA_FL AS G_TANKA_FL,")
        SbLog.AppendLine(" B.LOT_RENBAN AS LOT_RENBAN,")
        SbLog.AppendLine(" B.LOT_NO AS LOT_NO,")
        SbLog.AppendLine(" B.SELL_BY_YMD AS SELL_BY_YMD,")

        ''----------------------------
        ''2009.12.14-----------------
        SbLog.AppendLine(" Null AS SIR_SUR,")
        SbLog.AppendLine(" Null AS SIR_JUR,")
        ''----------------------------
        SbLog.AppendLine(" Null AS URI_SUR,")
        SbLog.AppendLine(" Null AS URI_JUR,")

        SbLog.AppendLine(" Null AS NYU_SUR,")
        SbLog.AppendLine(" Null AS NYU_JUR,")
        SbLog.AppendLine(" B.SUR AS SYU_SUR, ")
        SbLog.AppendLine(" B.JUR AS SYU_JUR, ")

        SbLog.AppendLine(" Null AS ZAN_SUR,")
        SbLog.AppendLine(" Null AS ZAN_JUR,")
        ''----------------------------
        ''2009.12.14
        SbLog.AppendLine(" (CASE WHEN B.JYU_NO <> '' THEN B.JYU_NO + '-' + RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_NO_LINE_NO, ")
        SbLog.AppendLine(" B.BIKOU ")
        SbLog.AppendLine("FROM ")
        SbLog.AppendLine(" D41_NYUSYU_HD AS H ")

        SbLog.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON " & _
                         " B.DATA_NO = H.DATA_NO AND " & _
                         "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                         " HN.HIN_CD = B.HIN_CD AND " & _
                         "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                          "JB.JDATA_NO = B.JDATA_NO AND " & _
                          "JB.JMEI_SEQ = B.JMEI_SEQ AND " & _
                          "JB.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
        SbLog.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        SbLog.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
        SbLog.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The INNER JOIN on IDOSOUKO_CD drops lines whose transit warehouse has no master row, so
        ' the in and out transit rows appear or vanish together.
        SbLog.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                         " SO.SOUKO_CD = H.IDOSOUKO_CD AND " & _
                         "SO.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" LEFT JOIN M50_SOUKO AS SO_NYU ON " & _
                         " SO_NYU.SOUKO_CD = H.NYUSOUKO_CD AND " & _
                         "SO_NYU.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine(" LEFT JOIN M50_SOUKO AS SO_SYU ON " & _
                         " SO_SYU.SOUKO_CD = H.SYUSOUKO_CD AND " & _
                         "SO_SYU.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                         " DN.ZAIK_FUGO <> 0 AND ")
        SbLog.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND " & _
                         "DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        SbLog.AppendLine("WHERE")

        ' Same selection as transit-in: 710 lines with differing IN_YMD and OUT_YMD.
        SbLog.AppendLine(" B.DENKU_CD= '710' AND ")
        SbLog.AppendLine(" H.IN_YMD <> H.OUT_YMD AND ")

        ' As in transit-in, the period is tested on DEN_YMD rather than the IN_YMD shown as YMD.
        SbLog.AppendLine(" (H.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")

        ' The warehouse filter tests IDOSOUKO_CD, the warehouse this row is reported under.
        If m_Joken.SoukoCd <> "" Then
            SbLog.AppendLine(" H.IDOSOUKO_CD = '" & Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
        End If

        If m_Joken.SokJigyouCd <> "" Then
            SbLog.AppendLine(" SO.JIGYOU_CD = '" & Com06_ForSql(m_Joken.SokJigyouCd, False) & "' AND")
        End If
        If m_Joken.HinCdFr <> "" Then
            SbLog.AppendLine(" B.HIN_CD >= '" & Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
        End If
        If m_Joken.HinCdTo <> "" Then
            SbLog.AppendLine(" B.HIN_CD <= '" & Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
        End If
        If m_Joken.HinKbn1 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
        End If
        If m_Joken.HinKbn2 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
        End If
        If m_Joken.HinKbn3 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
        End If
        If m_Joken.HinKbn4 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN4= '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
        End If
        If m_Joken.HinKbn5 <> "" Then
            SbLog.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
        End If

        SbLog.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return SbLog.ToString

    End Function
    ''' <summary>
    ''' Returns one row per warehouse and item into PO_ds, with opening and closing quantity and
    ''' amount under the same m_Joken filters as GetData. Error handling matches GetData: -255 until
    ''' ExecuteAdapter succeeds, a fixed message on a negative result, and otherwise the exception
    ''' text followed by this method's name.
    ''' </summary>
    Function GetZandaka(ByRef PO_ds As DataSet, _
                        ByRef PO_ErrMsg As String) As Integer

        Dim SbLog As New System.Text.StringBuilder
        GetZandaka = -255

        Try

            PO_ErrMsg = ""
            SbLog.Length = 0

            SbLog.Length = 0

            SbLog.AppendLine("SELECT ")
            SbLog.AppendLine(" MAIN.SOUKO_CD, MAIN.HIN_CD, ")

            If m_Joken.HinJun = HinNarabi.Cd Then
                SbLog.AppendLine(" '' AS HIN_KM, ")
            Else
                SbLog.AppendLine(" IsNull(HN.HIN_KM, '') AS HIN_KM, ")
            End If

            SbLog.AppendLine(" SO.SOUKO_RM, HN.HIN_NM, HN.HIN_RM, HN.HIN_NM2 AS KIKAKU, ")
            ' gunyZAIKO_KAISI_YMD is emitted as a constant column without an alias, carrying the
            ' same value on every row.
            SbLog.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "', ")


            ' START = ST + B, where ST is the stored starting stock and B the movements after
            ' gunyZAIKO_KAISI_YMD and before KikanFr. The inner IsNulls let a pair with no ST or B
            ' row count as 0. Example: ST.SUR 100 and B.SUR 20 give START_ZAN_SUR 120; with C.SUR
            ' 35, END_ZAN_SUR is 135, so the period itself moved 15.
            SbLog.AppendLine(" IsNull((IsNull(ST.SUR, 0) + IsNull(B.SUR, 0)),0) AS START_ZAN_SUR, ")

            SbLog.AppendLine(" IsNull((IsNull(ST.JUR, 0) + IsNull(B.JUR, 0)),0) AS START_ZAN_JUR, ")


            ' The closing figures are ST plus C, the movements from after gunyZAIKO_KAISI_YMD
            ' through KikanTo.
            SbLog.AppendLine(" IsNull((IsNull(ST.SUR, 0) + IsNull(C.SUR, 0)),0) AS END_ZAN_SUR, ")
            SbLog.AppendLine(" IsNull((IsNull(ST.JUR, 0) + IsNull(C.JUR, 0)),0) AS END_ZAN_JUR, ")

            ' RUI_*_FR and RUI_*_TO return the B and C sums themselves; TO minus FR is the
            ' movement within the period.
            SbLog.AppendLine(" IsNull(B.SUR, 0) AS RUI_SUR_FR, ")
            SbLog.AppendLine(" IsNull(B.JUR, 0) AS RUI_JUR_FR, ")
            '----------------------------------------------------------------------

            SbLog.AppendLine(" IsNull(C.SUR, 0) AS RUI_SUR_TO, ")
            SbLog.AppendLine(" IsNull(C.JUR, 0) AS RUI_JUR_TO ")

            SbLog.AppendLine("FROM")

            ' MAIN lists each company, warehouse and item pair with at least one R31_SOUKO_HIN row
            ' dated up to KikanTo. DISTINCT collapses the many rows per pair, so a pair gets one
            ' result row even with no movement in the period, while a pair first seen after
            ' KikanTo is left out.
            SbLog.AppendLine(" ( ")
            SbLog.AppendLine("  SELECT DISTINCT ")
            SbLog.AppendLine("  KAISYA_CD,SOUKO_CD,HIN_CD  ")
            SbLog.AppendLine("  FROM R31_SOUKO_HIN  ")
            SbLog.AppendLine("  WHERE  ")


            ' The comparison is against 0 here, not against a genmZaikoKjn member. Value 0 filters
            ' MAIN on DEN_YMD, as SubMakeSql_Rui does.
            If gunyZAIKO_KJN = 0 Then
                SbLog.AppendLine("  DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            Else
                SbLog.AppendLine("  INOUT_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            End If
            SbLog.AppendLine("  KAISYA_CD= '" & gstrKaiCd & "' ")
            SbLog.AppendLine(" ) AS MAIN ")

            ' The INNER JOINs drop pairs whose warehouse or item has no master row, and they
            ' supply the names and filter columns.
            SbLog.AppendLine(" INNER JOIN M50_SOUKO AS SO ON " & _
                             " SO.SOUKO_CD = MAIN.SOUKO_CD AND " & _
                             "SO.KAISYA_CD = '" & gstrKaiCd & "' ")

            SbLog.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                             " HN.HIN_CD = MAIN.HIN_CD AND " & _
                             "HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SbLog.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON")
            SbLog.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
            SbLog.AppendLine(" HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND")
            SbLog.AppendLine(" HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' ST sums, per pair, the rows with DEN_BNR_CD = '' and DATA_NO = 0. It has no date
            ' condition, so these rows count in both START and END.
            SbLog.AppendLine("  LEFT JOIN ")
            SbLog.AppendLine("  ( ")
            SbLog.AppendLine("  SELECT ")
            SbLog.AppendLine("  KAISYA_CD, ")
            SbLog.AppendLine("  SOUKO_CD, ")
            SbLog.AppendLine("  HIN_CD, ")
            SbLog.AppendLine("  SUM(SUR) AS SUR, ")
            SbLog.AppendLine("  SUM(JUR) AS JUR ")
            SbLog.AppendLine("  FROM R31_SOUKO_HIN ")
            SbLog.AppendLine("  WHERE ")
            SbLog.AppendLine("  DEN_BNR_CD ='' AND DATA_NO =0 AND KAISYA_CD ='" & gstrKaiCd & "' ")
            SbLog.AppendLine("  GROUP BY  ")
            SbLog.AppendLine("  KAISYA_CD,SOUKO_CD,HIN_CD ")
            SbLog.AppendLine(" ) AS ST ON ")
            SbLog.AppendLine("  ST.SOUKO_CD = MAIN.SOUKO_CD AND  ")
            SbLog.AppendLine("  ST.HIN_CD = MAIN.HIN_CD AND  ")
            SbLog.AppendLine("  ST.KAISYA_CD = MAIN.KAISYA_CD ")


            ' B (PI_GetTo False) and C (PI_GetTo True) are joined on warehouse and item only;
            ' SubMakeSql_Rui already limits RUI.KAISYA_CD to gstrKaiCd, so the company still
            ' matches MAIN.
            SbLog.AppendLine(" LEFT JOIN (" & SubMakeSql_Rui(False) & _
                             ") AS B ON B.SOUKO_CD = MAIN.SOUKO_CD AND " & _
                             "B.HIN_CD = MAIN.HIN_CD ")


            SbLog.AppendLine( _
                " LEFT JOIN (" & SubMakeSql_Rui(True) & _
                   ") AS C ON C.SOUKO_CD = MAIN.SOUKO_CD AND C.HIN_CD = MAIN.HIN_CD ")

            ' The filter chain works as in the GetData builders, applied to MAIN's codes and the
            ' joined masters, and closed by the unconditional MAIN.KAISYA_CD test.
            SbLog.AppendLine("WHERE")

            If m_Joken.SoukoCd <> "" Then
                SbLog.AppendLine(" MAIN.SOUKO_CD = '" & Com06_ForSql(m_Joken.SoukoCd, False) & "' AND")
            End If

            If m_Joken.SokJigyouCd <> "" Then
                SbLog.AppendLine(" SO.JIGYOU_CD = '" & Com06_ForSql(m_Joken.SokJigyouCd, False) & "' AND")
            End If
            If m_Joken.HinCdFr <> "" Then
                SbLog.AppendLine(" MAIN.HIN_CD >= '" & Com06_ForSql(m_Joken.HinCdFr, False) & "' AND")
            End If
            If m_Joken.HinCdTo <> "" Then
                SbLog.AppendLine(" MAIN.HIN_CD <= '" & Com06_ForSql(m_Joken.HinCdTo, False) & "' AND")
            End If

            If m_Joken.HinKbn1 <> "" Then
                SbLog.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(m_Joken.HinKbn1, False) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                SbLog.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(m_Joken.HinKbn2, False) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                SbLog.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(m_Joken.HinKbn3, False) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                SbLog.AppendLine(" HN.HIN_KBN4= '" & Com06_ForSql(m_Joken.HinKbn4, False) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                SbLog.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(m_Joken.HinKbn5, False) & "' AND")
            End If
            SbLog.AppendLine(" MAIN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Same ordering rule as GetData; Km mode sorts on HN.HIN_KM directly.
            If m_Joken.HinJun = HinNarabi.Cd Then

                SbLog.AppendLine("ORDER BY MAIN.SOUKO_CD, MAIN.HIN_CD ")
            Else
                SbLog.AppendLine("ORDER BY MAIN.SOUKO_CD, HN.HIN_KM, MAIN.HIN_CD ")
            End If

            If gcnnMain.ExecuteAdapter(SbLog.ToString, PO_ds, "") < 0 Then

                PO_ErrMsg = "残高の取得に失敗しました"
                Exit Function

            End If

            Return 0

        Catch oExcept As Exception

            Dim oTrace As New System.Diagnostics.StackTrace
            Dim oFrame As System.Diagnostics.StackFrame
            oFrame = oTrace.GetFrame(0)

            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                        oFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        oFrame.GetMethod.Name()

        End Try

    End Function


    ''' <summary>
    ''' Builds a grouped subquery that sums R31_SOUKO_HIN SUR and JUR per warehouse and item, for
    ''' GetZandaka's B (PI_GetTo False) and C (PI_GetTo True). Only rows whose DENKU_CD has a
    ''' C06_DENKU entry with non-zero ZAIK_FUGO are summed, and SUM takes SUR and JUR as stored.
    ''' </summary>
    Function SubMakeSql_Rui(ByVal PI_GetTo As Boolean) As String

        Dim SbLog As New System.Text.StringBuilder

        SbLog.Length = 0

        SbLog.AppendLine(" SELECT ")
        SbLog.AppendLine(" RUI.SOUKO_CD, ")
        SbLog.AppendLine(" RUI.HIN_CD, ")
        SbLog.AppendLine(" SUM(RUI.SUR) AS SUR, ")
        SbLog.AppendLine(" SUM(RUI.JUR) AS JUR ")
        SbLog.AppendLine("FROM")
        SbLog.AppendLine(" R31_SOUKO_HIN AS RUI ")

        SbLog.AppendLine(" INNER JOIN C06_DENKU AS DN ON " & _
                         " DN.ZAIK_FUGO <> " & CStr(0) & " AND ")
        SbLog.AppendLine(" DN.DENKU_CD = RUI.DENKU_CD AND " & _
                         "DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        SbLog.AppendLine("WHERE")

        ' Both ranges exclude gunyZAIKO_KAISI_YMD itself. False stops strictly before KikanFr,
        ' giving the movements that build the opening balance; True runs through KikanTo
        ' inclusive. A row dated on KikanFr therefore counts in C only, and a row dated just
        ' before it counts in both.
        If PI_GetTo = False Then
            ''2009.12.14-------------------------------
            If gunyZAIKO_KJN = 0 Then
                SbLog.AppendLine("RUI.DEN_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
                SbLog.AppendLine("RUI.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            Else
                SbLog.AppendLine("RUI.INOUT_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
                SbLog.AppendLine("RUI.INOUT_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
            End If
        Else
            ''2009.12.14-------------------------------
            If gunyZAIKO_KJN = 0 Then
                SbLog.AppendLine("RUI.DEN_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
                SbLog.AppendLine("RUI.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            Else
                SbLog.AppendLine("RUI.INOUT_YMD > '" & gunyZAIKO_KAISI_YMD & "' AND ")
                SbLog.AppendLine("RUI.INOUT_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
            End If
        End If
        ' The KAISYA_CD test closes the AND chain started above.
        SbLog.AppendLine(" RUI.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Grouping by warehouse and item gives at most one row per pair, so the LEFT JOINs in
        ' GetZandaka never multiply MAIN rows.
        SbLog.AppendLine("GROUP BY RUI.SOUKO_CD, RUI.HIN_CD")

        Return SbLog.ToString

    End Function


End Module
