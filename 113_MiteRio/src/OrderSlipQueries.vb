' Runs the data access for a slip-printing screen: it builds SQL from the search settings held in
' MDL_DL02_Main.m_Joken, loads slip headers and their detail lines into a DataSet, flags slips as
' issued, and saves or restores three print settings. SubMakeJokenSql rebuilds the shared
' m_JokenSql fragment, and GetData_Denpyo then splices it into its query and keeps the "Denpyo"
' table in m_dtDenpyo. GetData_Meisai and Update_DENHA_FL both work from the JDATA_NO column of
' the m_dtPrintOn table, so that table must be filled before either is called. ReadUnyo_Kyoyu and
' WriteUnyo_Kyoyu read and write the same three keys under "DL02", so a written value comes back
' on the next read.
Option Explicit On

Imports System.Text
Imports GrapeCity.Win.Editors
Imports VBReport.Document
Imports VBReport.Shared

Module OrderSlipQueries

    ''' <summary>
    ''' Each setting of this kind is stored as its integer value (0, 1 or 2) under the keys ending
    ''' in _INJI_DEC_ZERO. CType on an enum does not check the range, so a stored number outside 0
    ''' to 2 still converts without error.
    ''' </summary>
    Public Enum enmInjiDecimalZero
        Nasi = 0
        Zero
        Space
    End Enum

    ''' <summary>
    ''' SubMakeJokenSql turns Unissued into DEN_FL = '0' and Already into DEN_FL = '1'. All adds no
    ''' condition, so both kinds of slip are listed.
    ''' </summary>
    Public Enum IssueStatus
        All = 0
        Unissued
        Already
    End Enum

    ''' <summary>
    ''' SubMakeJokenSql turns MarkOn into B.CHECK_MK = 1 and MarkOff into B.CHECK_MK = 0. All adds
    ''' no condition.
    ''' </summary>
    Public Enum enmMark
        All = 0
        MarkOn
        MarkOff
    End Enum

    ''' <summary>
    ''' Search and print settings for the screen. An empty string field means "no filter" in
    ''' SubMakeJokenSql, and each _Like field becomes a case-insensitive substring match.
    ''' </summary>
    Public Structure Joken
        Public HakkoKbn As IssueStatus
        Public JDataNo As String
        Public OrderNoFrom As String
        Public OrderNoTo As String
        Public TokskCd As String
        Public DeliveryDateFrom As String
        Public DeliveryDateTo As String
        Public ChangeDateFrom As String
        Public ChangeDateTo As String
        Public SurInjiDecZero As enmInjiDecimalZero
        Public JurInjiDecZero As enmInjiDecimalZero
        Public TankaInjiDecZero As enmInjiDecimalZero
        Public SlipDateFrom As String
        Public SlipDateTo As String
        Public BusinessCode As String
        Public BukaCd As String
        Public TanCd As String
        Public Tekiyou_Like As String
        Public TokskTno_Like As String
        Public ProductCode As String
        Public HinNm_Like As String
        Public Kenmei_Like As String
        Public Bikou_Like As String

        Public Mark As enmMark
        Public Inpman As String

        Public SokudenPreviewOn As Boolean
        Public Jogai_Futu0 As Boolean
        Public Jogai_Souko0 As Boolean

        ''' <summary>
        ''' Restores the defaults: unissued slips only, all text filters empty, and every mark
        ''' state. The three print settings start as Space and are then replaced by the stored
        ''' values.
        ''' </summary>
        Public Sub Initialize()
            HakkoKbn = IssueStatus.Unissued
            JDataNo = ""
            OrderNoFrom = ""
            OrderNoTo = ""
            TokskCd = ""
            DeliveryDateFrom = ""
            DeliveryDateTo = ""
            ChangeDateFrom = ""
            ChangeDateTo = ""

            SurInjiDecZero = enmInjiDecimalZero.Space
            JurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space
            ' This call must follow the three Space defaults so that stored values win. It writes
            ' into MDL_DL02_Main.m_Joken, so the stored values reach this instance only when
            ' Initialize is called on that field. A missing or non-numeric stored value leaves
            ' Space in place.
            OrderSlipQueries.ReadUnyo_Kyoyu()

            SlipDateFrom = ""
            SlipDateTo = ""

            ' The office code is filled in with the login office only when the setting selects
            ' LoginJigyou; otherwise the office filter starts empty.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                BusinessCode = gstrInpJigyou
            Else
                BusinessCode = ""
            End If
            BukaCd = ""
            TanCd = ""
            Tekiyou_Like = ""
            TokskTno_Like = ""
            ProductCode = ""
            HinNm_Like = ""
            Kenmei_Like = ""
            Bikou_Like = ""
            Mark = enmMark.All            '全て
            Inpman = ""

            SokudenPreviewOn = True
            Jogai_Futu0 = True
            Jogai_Souko0 = True
        End Sub
    End Structure

    'where条件
    Public m_JokenSql As New StringBuilder


    '========================================================================================
    '　機      能:データ取得処理
    '　名      称:Function GetData_Denpyo()
    '　引      数:O  PO_ds            :取得データセット
    '            :O  PO_ErrMsg        :エラーメッセージ
    '　機能説明　:画面起動時に画面に表示するデータを取得し、データセットに詰める
    '========================================================================================
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success, or -255 with PO_ErrMsg set. The inner DISTINCT query removes
        ' duplicate header rows, and the outer SELECT only applies the ordering.
        Dim strSQL As New StringBuilder
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            'SQL文作成
            strSQL.AppendLine("SELECT A.* FROM ")
            strSQL.AppendLine("(")
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" H.NOUKI_YMD, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.JDATA_NO, ")
            strSQL.AppendLine(" H.JYU_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.TOKSK_NM1, ")
            strSQL.AppendLine(" H.NOUNYU_NM1, ")
            strSQL.AppendLine(" TN.TAN_RM, ")
            strSQL.AppendLine(" INP.TAN_RM AS INPMAN_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D06_JYU_HD AS H ")
            ' The inner join repeats each header once per detail line, which the DISTINCT then
            ' collapses. It also drops headers that have no detail lines, and it lets the search
            ' conditions test B columns.
            strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS B ON B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' LEFT JOIN keeps the slip when no staff master row matches, leaving TAN_RM null. The
            ' same table is joined a second time at the next line, keyed on H.INPMAN instead of
            ' H.TAN_CD.
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The return value is not checked. The call must come before m_JokenSql is appended at
            ' the next lines, because the builder still holds the previous search until it is
            ' rebuilt.
            Call SubMakeJokenSql(PO_ErrMsg)

            strSQL.AppendLine("WHERE ")
            strSQL.Append(m_JokenSql)

            ' This condition closes the trailing "AND" of the fragment. With no filters the
            ' fragment is empty and the WHERE clause holds only the company condition.
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS A ")
            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" A.NOUKI_YMD DESC, A.JYU_NO DESC ")

            '既にデータセットにデータが存在する場合は削除
            Try
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception
            End Try

            'データ取得
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Try
            End If

            '呼び出し元のデータテーブルに設定
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            '終了
            intRtn = 0

        Catch ex As Exception
            ' The stack trace is taken here, so frame 0 names this method and its module, not the
            ' place where the exception was thrown.
            Dim st As New System.Diagnostics.StackTrace()

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & st.GetFrame(0).GetMethod.Name
        End Try

        Return intRtn

    End Function


    '========================================================================================
    '　機      能:where条件作成
    '　名      称:SubMakeJokenSql()
    '　機能説明　:入力された条件を、SQL文にする
    '========================================================================================
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Reads MDL_DL02_Main.m_Joken and rewrites m_JokenSql. Both branches set 0 and nothing
        ' catches exceptions, so any failure reaches the caller as an exception. PO_ErrMsg is not
        ' set here.
        Dim intRtn As Integer = -255
        Dim ds As New DataSet

        '条件句初期化
        m_JokenSql.Length = 0

        With MDL_DL02_Main.m_Joken
            'JDataNoが指定されている場合は、他の条件を全て無視してJDataNoを条件にする
            If .JDataNo <> "" Then
                m_JokenSql.AppendLine(" H.JDATA_NO = '" & .JDataNo.Replace("'", "''") & "' AND ")
                intRtn = 0

            Else

                '条件作成開始
                '発行区分
                Select Case .HakkoKbn
                    Case IssueStatus.Unissued
                        m_JokenSql.AppendLine(" H.DEN_FL = '0' AND ")
                    Case IssueStatus.Already
                        m_JokenSql.AppendLine(" H.DEN_FL = '1' AND ")
                End Select

                '納期日(From)
                If .DeliveryDateFrom <> "" Then
                    m_JokenSql.AppendLine(" H.NOUKI_YMD >= '" & .DeliveryDateFrom.Replace("'", "''") & "' AND ")
                End If

                '納期日(To)
                If .DeliveryDateTo <> "" Then
                    m_JokenSql.AppendLine(" H.NOUKI_YMD <= '" & .DeliveryDateTo.Replace("'", "''") & "' AND ")
                End If

                '登録日(From)
                If .ChangeDateFrom <> "" Then
                    ' The From date gets 00:00:00 and the To date gets 23:59:59. Giving the same
                    ' day for both therefore covers that whole day of CHG_YMD.
                    m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(.ChangeDateFrom).Replace("'", "''") & " 00:00:00' AND ")
                End If

                '登録日(To)
                If .ChangeDateTo <> "" Then
                    m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(.ChangeDateTo).Replace("'", "''") & " 23:59:59' AND ")
                End If

                '受注№(From)
                If .OrderNoFrom <> "" Then
                    ' PadLeft(9) adds leading spaces so that string comparison orders numbers by
                    ' value. For example, "99" becomes 7 spaces plus "99", which sorts before 6
                    ' spaces plus "100", just as 99 comes before 100.
                    m_JokenSql.AppendLine(" H.JYU_NO >= '" & .OrderNoFrom.PadLeft(9).Replace("'", "''") & "' AND ")
                End If

                '受注№(To)
                If .OrderNoTo <> "" Then
                    m_JokenSql.AppendLine(" H.JYU_NO <= '" & .OrderNoTo.PadLeft(9).Replace("'", "''") & "' AND ")
                End If

                '伝票日付(From)
                If .SlipDateFrom <> "" Then
                    m_JokenSql.AppendLine(" H.DEN_YMD >= '" & .SlipDateFrom.Replace("'", "''") & "' AND ")
                End If

                '伝票日付(To)
                If .SlipDateTo <> "" Then
                    m_JokenSql.AppendLine(" H.DEN_YMD <= '" & .SlipDateTo.Replace("'", "''") & "' AND ")
                End If

                '得意先コード
                If .TokskCd <> "" Then
                    m_JokenSql.AppendLine(" H.TOKSK_CD = '" & .TokskCd.Replace("'", "''") & "' AND ")
                End If

                '事業所コード
                If .BusinessCode <> "" Then
                    m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & .BusinessCode.Replace("'", "''") & "' AND ")
                End If

                '部門コード
                If .BukaCd <> "" Then
                    m_JokenSql.AppendLine(" H.BUKA_CD = '" & .BukaCd.Replace("'", "''") & "' AND ")
                End If

                '担当者コード
                If .TanCd <> "" Then
                    m_JokenSql.AppendLine(" H.TAN_CD = '" & .TanCd.Replace("'", "''") & "' AND ")
                End If

                '摘要
                If .Tekiyou_Like <> "" Then
                    ' LOWER on both sides makes the match ignore case. The N prefix makes the
                    ' literal Unicode, and the % signs on both sides match the text anywhere in
                    ' either of the two summary columns.
                    m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR " & _
                                          " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
                End If

                '得意先注文番号
                If .TokskTno_Like <> "" Then
                    m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) LIKE LOWER( N'%" & Com06_ForSql(.TokskTno_Like, False) & "%') AND ")
                End If

                '品名コード
                If .ProductCode <> "" Then
                    ' Detail-line conditions select a slip when any one of its lines matches. The
                    ' DISTINCT in GetData_Denpyo then lists that slip once.
                    m_JokenSql.AppendLine(" B.HIN_CD = '" & .ProductCode.Replace("'", "''") & "' AND ")
                End If

                '品名・規格
                If .HinNm_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%') OR " & _
                                          " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
                End If

                '件名
                If .Kenmei_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
                End If

                '受注備考
                If .Bikou_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%') OR ")
                    m_JokenSql.AppendLine("  LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")

                End If

                'マーク
                Select Case .Mark
                    Case enmMark.MarkOn
                        m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
                    Case enmMark.MarkOff
                        m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
                End Select

                'INPMAN
                If .Inpman <> "" Then
                    m_JokenSql.AppendLine(" H.INPMAN = '" & .Inpman.Replace("'", "''") & "' AND ")
                End If

                intRtn = 0

            End If

        End With

        Return intRtn

    End Function


    '========================================================================================
    '　機      能:データ取得処理
    '　名      称:Function GetData_Meisai()
    '　引      数:O  PO_ds            :取得データセット
    '            :O  PO_ErrMsg        :エラーメッセージ
    '　機能説明　:印刷時に明細データを取得
    '========================================================================================
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Loads the lines to print for every slip in m_dtPrintOn into the "Meisai" table and keeps
        ' it in m_dtMeisai. It returns 0 on success, or -255 with PO_ErrMsg set. IsNull turns
        ' missing master values into empty strings for printing.
        Dim strSQL As New StringBuilder
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            'SQL文作成
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.NOUKI_YMD, ")
            strSQL.AppendLine(" H.JDATA_NO, ")
            strSQL.AppendLine(" H.JYU_NO, ")
            strSQL.AppendLine(" H.TOKSK_NM1, ")
            strSQL.AppendLine(" H.TOKSK_NM2, ")
            strSQL.AppendLine(" H.MEMO, ")

            strSQL.AppendLine(" IsNull(TK.POST_NO, '') AS TOKSK_POST_NO, ")
            strSQL.AppendLine(" IsNull(TK.ADR1, '') AS TOKSK_ADR1, ")
            strSQL.AppendLine(" IsNull(TK.ADR2, '') AS TOKSK_ADR2, ")
            strSQL.AppendLine(" IsNull(TK.ADR3, '') AS TOKSK_ADR3, ")
            strSQL.AppendLine(" IsNull(TK.ADR4, '') AS TOKSK_ADR4, ")
            strSQL.AppendLine(" IsNull(TK.TELNO, '') AS TOKSK_TELNO, ")
            strSQL.AppendLine(" IsNull(TK.FAXNO, '') AS TOKSK_FAXNO, ")
            strSQL.AppendLine(" IsNull(TK.KEISYO_NM, '') AS TOKSK_KEISYO_NM,  ")

            strSQL.AppendLine(" H.TOKSK_TNO, ")
            strSQL.AppendLine(" H.GOTANTOU, ")
            strSQL.AppendLine(" H.TEKI_NM1, ")
            strSQL.AppendLine(" H.TEKI_NM2, ")
            strSQL.AppendLine(" H.TAX_PROC_FL, ")
            strSQL.AppendLine(" H.JIGYOU_CD, ")
            strSQL.AppendLine(" H.KENMEI, ")
            strSQL.AppendLine(" H.NOUNYU_NM1,  ")
            strSQL.AppendLine(" H.NOUNYU_NM2,  ")
            strSQL.AppendLine(" H.POST_NO AS NOUNYU_POST_NO,  ")
            strSQL.AppendLine(" H.ADR1 AS NOUNYU_ADR1,  ")
            strSQL.AppendLine(" H.ADR2 AS NOUNYU_ADR2,  ")
            strSQL.AppendLine(" H.ADR3 AS NOUNYU_ADR3,  ")
            strSQL.AppendLine(" H.ADR4 AS NOUNYU_ADR4,  ")
            strSQL.AppendLine(" H.TELNO AS NOUNYU_TELNO,  ")
            strSQL.AppendLine(" H.FAXNO AS NOUNYU_FAXNO,  ")

            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.HIN_NM1, ")
            strSQL.AppendLine(" B.KIKAKU, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" IsNull(B.LOT_NO,'') AS LOT_NO,")
            strSQL.AppendLine(" IsNull(B.SELL_BY_YMD, '') AS SELL_BY_YMD,")
            strSQL.AppendLine(" B.NOUKI_YMD AS MEI_NOUKI_YMD, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.CASE_SUR, ")
            strSQL.AppendLine(" B.JUR, ")
            strSQL.AppendLine(" B.IRI_SUR, ")
            strSQL.AppendLine(" B.TANI_NM, ")

            strSQL.AppendLine(" IsNull(SO.SOUKO_CD, '') AS SOUKO_CD, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")

            strSQL.AppendLine(" IsNull(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            strSQL.AppendLine(" IsNull(HN.CASE_TANI_NM, '') AS CASE_TANI_NM, ")

            strSQL.AppendLine(" B.TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.IKKATUZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" B.BIKOU2, ")
            strSQL.AppendLine(" TK.KEISYO_NM, ")
            strSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")
            strSQL.AppendLine(" IsNull(KA.KAISYA_NM, '') AS KAISYA_NM, ")
            strSQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3 ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D06_JYU_HD AS H ")
            ' The master joins are LEFT JOINs, so a line whose warehouse, product, staff or office
            ' record is missing is still returned with '' in those columns.
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS B ON B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The customer-specific print name is looked up by both the customer and the product
            ' code, so it applies only to that pairing.
            strSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M02_KAISYA AS KA ON KA.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE ")


            ' The slip numbers are joined without quotes: rows 15 and 16 give "15,16", and the
            ' condition becomes IN (15,16). m_dtPrintOn must hold at least one row, because no
            ' rows give an empty IN () list.
            Dim strJDATA_NO As String = ""
            Dim intLoopCnt1 As Integer

            For intLoopCnt1 = 0 To m_dtPrintOn.Rows.Count - 1
                If intLoopCnt1 = 0 Then
                    strJDATA_NO = CStr(m_dtPrintOn.Rows(intLoopCnt1).Item("JDATA_NO"))
                Else
                    strJDATA_NO = strJDATA_NO & "," & CStr(m_dtPrintOn.Rows(intLoopCnt1).Item("JDATA_NO"))
                End If
            Next
            strSQL.AppendLine(" (H.JDATA_NO IN (" & strJDATA_NO & ")) AND  ")

            '廃止・赤黒・単発は印刷対象としない
            strSQL.AppendLine(" (B.DENKU_CD <> '412') AND  ")
            strSQL.AppendLine(" (B.DENKU_CD <> '422') AND  ")
            strSQL.AppendLine(" (B.DENKU_CD <> '432') AND  ")

            '明細行は200行まで
            strSQL.AppendLine(" B.LINE_NO <= '" & 200 & "' AND  ")

            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            ' Sorting by slip date, then slip, then ascending LINE_NO keeps each slip's lines
            ' together and in line order.
            strSQL.AppendLine(" H.DEN_YMD DESC, H.JDATA_NO DESC, B.LINE_NO ASC ")

            '既にデータセットにデータが存在する場合は削除
            Try
                ' As in GetData_Denpyo, the missing-table exception is ignored so that the first
                ' load works.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception
            End Try

            'データ取得
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Try
            End If

            '呼び出し元のデータテーブルに設定
            m_dtMeisai = PO_ds.Tables("Meisai")

            '終了
            intRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                        & st.GetFrame(0).GetMethod.Name
        End Try

        Return intRtn

    End Function


    '========================================================================================
    '　機      能:納品書発行済みフラグに1を設定する
    '========================================================================================
    Public Function Update_DENHA_FL(ByRef PO_ErrMsg As String) As Integer
        ' Sets DEN_FL = 1 for every slip in m_dtPrintOn inside one transaction. Any failure leaves
        ' intRtn at -255, and Finally then rolls back, so either all the slips are flagged or none
        ' are.
        Dim strSQL As New StringBuilder
        Dim intRtn As Integer = -255
        Dim emRetCode As Com01Def.Com01Err
        Dim bolBegan As Boolean = False
        Dim ds As DataSet

        Try
            PO_ErrMsg = ""

            'トランザクション開始
            emRetCode = gcnnMain.BeginTrans

            If emRetCode <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            ' Marks that a transaction is open, so Finally knows a rollback is needed.
            bolBegan = True

            Dim strJDataNo As String
            Dim intDataCnt As Integer
            For intDataCnt = 0 To MDL_DL02_Main.m_dtPrintOn.Rows.Count - 1
                strJDataNo = CStr(MDL_DL02_Main.m_dtPrintOn.Rows(intDataCnt).Item("JDATA_NO"))

                'SQL文作成
                strSQL.Length = 0
                ' The rows read are never used. Only the return code matters, and the Select Case
                ' below maps LockErr, Inv and any other non-zero code to a message naming the
                ' slip.
                strSQL.AppendLine("SELECT CNTER FROM D06_JYU_HD WHERE JDATA_NO = " & strJDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                ds = New DataSet
                emRetCode = gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")

                Select Case emRetCode
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（受注データNo= " & strJDataNo & "）"
                        Exit Try
                    Case 0
                        '正常の場合は下のロジックを継続
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（受注データNo= " & strJDataNo & "）"
                        Exit Try
                    Case Else
                        PO_ErrMsg = "受注受注データのロックに失敗しました（受注データNo= " & strJDataNo & "）"
                        Exit Try
                End Select
                ' The DataSet is disposed only on the success path. Each failure path leaves the
                ' method through Exit Try before reaching this line.
                ds.Dispose()
                ds = Nothing

                'SQL文を作成
                strSQL.Length = 0
                strSQL.AppendLine("UPDATE D06_JYU_HD SET DEN_FL = 1 WHERE JDATA_NO = " & strJDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")

                'SQLを発行
                emRetCode = gcnnMain.RunSql(strSQL.ToString, 0)

                If emRetCode <> 0 Then
                    PO_ErrMsg = "伝票発行フラグの更新に失敗しました（受注データNo= " & strJDataNo & "）"
                    Exit Try
                End If
            Next

            'コミット
            gcnnMain.Commit()
            bolBegan = False

            intRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                            & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine _
                            & st.GetFrame(0).GetMethod.Name

        Finally
            ' Finally also runs after Exit Try, so every early exit that comes after BeginTrans
            ' reaches this rollback.
            If intRtn <> 0 And bolBegan = True Then
                gcnnMain.RollBack()
                bolBegan = False
            End If
        End Try

        Return intRtn

    End Function


    '========================================================================================
    '　機　　能: 運用情報の読込み
    '========================================================================================
    Public Sub ReadUnyo_Kyoyu()
        ' Each setting has its own Try, so a missing or non-numeric value leaves only that field
        ' of MDL_DL02_Main.m_Joken unchanged while the others are still read. strbuff is reset
        ' before each read, so a failed read turns "" into an exception rather than reusing the
        ' previous value.
        Dim strSysErrMsg As String = ""

        Try
            Dim strbuff As String = ""
            '数量印時小数点以下ゼロ---------------------
            Call FK01_GetUnyoInfoOne("DL02", "", "SUR_INJI_DEC_ZERO", strbuff, strSysErrMsg, "", "", "")
            Try
                MDL_DL02_Main.m_Joken.SurInjiDecZero = CType(CInt(strbuff), enmInjiDecimalZero)
            Catch ex As Exception
            End Try
            '重量印時小数点以下ゼロ---------------------
            strbuff = ""
            Call FK01_GetUnyoInfoOne("DL02", "", "JUR_INJI_DEC_ZERO", strbuff, strSysErrMsg, "", "", "")
            Try
                MDL_DL02_Main.m_Joken.JurInjiDecZero = CType(CInt(strbuff), enmInjiDecimalZero)
            Catch ex As Exception
            End Try
            '単価印時小数点以下ゼロ---------------------
            strbuff = ""
            Call FK01_GetUnyoInfoOne("DL02", "", "TANKA_INJI_DEC_ZERO", strbuff, strSysErrMsg, "", "", "")
            Try
                MDL_DL02_Main.m_Joken.TankaInjiDecZero = CType(CInt(strbuff), enmInjiDecimalZero)
            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try

    End Sub


    '========================================================================================
    '　機　　能: 運用情報の書込み
    '========================================================================================
    Public Sub WriteUnyo_Kyoyu()
        ' Stores each setting as the text of its integer value; for example, Space is written as
        ' "2". These are the keys that ReadUnyo_Kyoyu reads. Errors are swallowed and strSysErrMsg
        ' is never inspected, so the caller cannot tell whether a write failed.
        Dim strSysErrMsg As String = ""

        Try
            '数量印時小数点以下ゼロ---------------------
            Call FK01_WriteUnyoInfo("DL02", "", "SUR_INJI_DEC_ZERO", CType(MDL_DL02_Main.m_Joken.SurInjiDecZero, Integer).ToString, strSysErrMsg, True, True, "", "", "", "")
            '重量印時小数点以下ゼロ---------------------
            Call FK01_WriteUnyoInfo("DL02", "", "JUR_INJI_DEC_ZERO", CType(MDL_DL02_Main.m_Joken.JurInjiDecZero, Integer).ToString, strSysErrMsg, True, True, "", "", "", "")
            '単価印時小数点以下ゼロ---------------------
            Call FK01_WriteUnyoInfo("DL02", "", "TANKA_INJI_DEC_ZERO", CType(MDL_DL02_Main.m_Joken.TankaInjiDecZero, Integer).ToString, strSysErrMsg, True, True, "", "", "", "")

        Catch ex As Exception
        End Try

    End Sub
End Module
