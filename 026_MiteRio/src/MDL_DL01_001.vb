''' <summary>
''' Builds and runs the queries behind a quotation printing screen: a filtered header list, the
''' detail lines for chosen quotations, and updates that mark quotations as issued. Search
''' conditions are kept in a Joken value (m_Joken), which SubMakeJokenSql turns into a chain of
''' "condition AND" fragments in the shared builder m_JokenSql; GetData_Denpyo calls it and closes
''' the chain with the company-code condition. GetData_Meisai and Update_DEN_FL both take their
''' MDATA_NO values from the rows of m_dtPrintOn, so that table must be filled first;
''' Update_DENHA_FL_WRUpload does the same for a single row passed in. Print-format settings move
''' between m_Joken and the operation info store through ReadUnyo_Kyoyu and WriteUnyo_Kyoyu. The
''' functions return 0 on success and -255 otherwise, with the reason in PO_ErrMsg.
''' </summary>
Module MDL_DL01_001
    ''' <summary>
    ''' Shared WHERE-clause builder; SubMakeJokenSql clears and refills it on each call, and every
    ''' fragment ends in "AND ", so whoever appends it must add one more condition after it.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder

    '-------------------------------------------------------------------------------
    'メニュー選択条件
    '-------------------------------------------------------------------------------
    Public Structure Joken
        ''' <summary>
        ''' Chooses the DEN_FL filter: Yet adds DEN_FL = '0', Already adds DEN_FL = '1', All adds
        ''' nothing; ignored when MDataNo is set.
        ''' </summary>
        Public HakkoKbn As enmHakkoKbn
        ''' <summary>
        ''' When non-empty, only this data number is searched and every other search field below is
        ''' ignored by SubMakeJokenSql.
        ''' </summary>
        Public MDataNo As String
        ''' <summary>
        ''' Trimmed and left-padded with spaces to nine characters before being compared as a
        ''' string; blank or all-space means no lower bound.
        ''' </summary>
        Public MitNoFr As String
        Public MitNoTo As String
        Public TokskCd As String
        ''' <summary>
        ''' Passed through Com06_DayFmt and given a " 00:00:00" start time (ChgYmdTo gets "
        ''' 23:59:59"), so both end days are included whole.
        ''' </summary>
        Public ChgYmdFr As String
        Public ChgYmdTo As String
        ''' <summary>
        ''' When True, only customers whose WR_USER_NAME is neither empty nor '9' are listed.
        ''' </summary>
        Public WRRenkeiOnly As Boolean
        ''' <summary>
        ''' The three decimal-zero settings and the print flags up to WrOn_Mitumori_Sd are the
        ''' values that ReadUnyo_Kyoyu loads and WriteUnyo_Kyoyu saves; the search fields are not
        ''' stored.
        ''' </summary>
        Public SurInjiDecZero As enmInjiDecimalZero
        Public JurInjiDecZero As enmInjiDecimalZero
        Public TankaInjiDecZero As enmInjiDecimalZero
        Public InjiHinCd As Boolean
        Public InjiHinNm2 As Boolean
        Public injiKubunKisai As Boolean '区分項目印字
        Public injiTaxInvoiceNo As Boolean 'インボイス制度登録番号印字 2023.3.22 add
        Public WrOn_Mitumori_Sd As Boolean
        ''' <summary>
        ''' Compared as raw strings against DEN_YMD, so the text must match the stored format to
        ''' filter correctly.
        ''' </summary>
        Public DenYmdFr As String
        Public DenYmdTo As String
        Public JigyouCd As String
        Public BukaCd As String
        Public TanCd As String
        ''' <summary>
        ''' The four fields ending in _Like are substring searches: the text is wrapped in %
        ''' wildcards and both sides are lowercased, so "abc" also matches "xABCy".
        ''' </summary>
        Public Tekiyou_Like As String
        Public HinCd As String
        Public HinNm_Like As String
        Public Kenmei_Like As String
        Public Bikou_Like As String
        ''' <summary>
        ''' All adds no condition; MarkOn and MarkOff filter body lines on CHECK_MK = 1 and 0.
        ''' </summary>
        Public Mark As enmMark
        Public Inpman As String
        ''' <summary>
        ''' Set to True by Initialize; nothing in this module reads it.
        ''' </summary>
        Public SokudenPreviewOn As Boolean
        '===============================================================================
        Public Sub Initialize()  'プロパティをスペースで初期化
            '-------------------------------------------------------------------------------
            HakkoKbn = enmHakkoKbn.Yet
            ' Search fields are reset to "" so SubMakeJokenSql skips them until the user fills
            ' them in.
            MDataNo = ""
            MitNoFr = ""
            MitNoTo = ""
            TokskCd = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            WRRenkeiOnly = False
            SurInjiDecZero = enmInjiDecimalZero.Space
            JurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space
            InjiHinCd = True
            InjiHinNm2 = True
            injiKubunKisai = False
            injiTaxInvoiceNo = False
            ' ReadUnyo_Kyoyu writes into m_Joken, not into this instance, so the stored print
            ' settings replace the defaults set just above only when this instance is m_Joken
            ' itself.
            ReadUnyo_Kyoyu()
            '-------------------------------------------------------------------------------
            DenYmdFr = ""
            DenYmdTo = ""
            ' The office code starts as the login office only when the initial-office setting says
            ' so; otherwise the office filter is left empty.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            BukaCd = ""
            TanCd = ""
            Tekiyou_Like = ""
            HinCd = ""
            HinNm_Like = ""
            Kenmei_Like = ""
            Bikou_Like = ""
            ' Default to no mark filter, so both marked and unmarked lines are listed.
            Mark = enmMark.All
            Inpman = ""
            '-------------------------------------------------------------------------------
            SokudenPreviewOn = True 'add 2023.7.6 即時印刷プレビューにて印刷
            '-------------------------------------------------------------------------------
        End Sub
    End Structure

    ''' <summary>
    ''' Values map to DEN_FL filters in SubMakeJokenSql; Yet is the default chosen by Initialize.
    ''' </summary>
    Public Enum enmHakkoKbn As Integer
        All = 0
        Yet = 1
        Already = 2
    End Enum

    ''' <summary>
    ''' The integer value is what gets stored: WriteUnyo_Kyoyu writes it as text (Space becomes "2")
    ''' and ReadUnyo_Kyoyu converts it back with CInt.
    ''' </summary>
    Public Enum enmInjiDecimalZero As Integer
        Nasi = 0
        Zero = 1
        Space = 2
    End Enum

    ''' <summary>
    ''' Selects the CHECK_MK condition on body lines; the first matching case in SubMakeJokenSql
    ''' wins.
    ''' </summary>
    Public Enum enmMark As Integer
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

    '===============================================================================
    ' 伝票データ取得
    '===============================================================================
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim wstrSQL As New System.Text.StringBuilder
        ' Stays -255 unless every step reaches the end of the Try; an Exit Try after a failed fill
        ' returns it unchanged.
        Dim wintRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            wstrSQL.Length = 0
            ' The DISTINCT query is wrapped as derived table A and sorted outside it.
            wstrSQL.AppendLine("SELECT A.* FROM ")
            wstrSQL.AppendLine("(")
            ' The join to D02_MIT_BD yields one row per body line, so DISTINCT over header and
            ' master columns collapses them back to one row per quotation.
            wstrSQL.AppendLine("SELECT DISTINCT ")
            wstrSQL.AppendLine(" H.DEN_YMD, ")
            wstrSQL.AppendLine(" H.MDATA_NO, ")
            wstrSQL.AppendLine(" H.MIT_NO, ")
            wstrSQL.AppendLine(" H.TOKSK_CD, ")
            wstrSQL.AppendLine(" H.TOKSK_NM1, ")
            wstrSQL.AppendLine(" H.KENMEI, ")
            wstrSQL.AppendLine(" TK.WR_USER_NAME, ")
            wstrSQL.AppendLine(" TN.TAN_RM, ")
            wstrSQL.AppendLine(" INP.TAN_RM AS INPMAN_RM ")
            wstrSQL.AppendLine("FROM ")
            wstrSQL.AppendLine(" D01_MIT_HD AS H ")
            ' Inner joins drop quotations that have no body line or no customer master row in this
            ' company.
            wstrSQL.AppendLine(" INNER JOIN D02_MIT_BD AS B ON B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' LEFT JOINs keep quotations whose person in charge or input person has no staff row;
            ' TAN_RM and INPMAN_RM are then NULL.
            wstrSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")

            '印刷対象抽出条件
            SubMakeJokenSql(PO_ErrMsg)

            ' The condition builder runs before WHERE is written; its fragments all end in "AND ",
            ' and the company-code line below closes the chain, so it must stay last.
            wstrSQL.AppendLine("WHERE ")
            wstrSQL.Append(m_JokenSql)
            wstrSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(") AS A ")
            ' Newest slip date first, then highest data number within the same date.
            wstrSQL.AppendLine(" ORDER BY ")
            wstrSQL.AppendLine(" A.DEN_YMD DESC, A.MDATA_NO DESC ")

            Try
                ' Removing a table that is not in the DataSet throws, which the empty Catch
                ' absorbs, so the first call and repeat calls both start without an old "Denpyo"
                ' table.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception

            End Try
            ' A negative result from ExecuteAdapter counts as failure; m_dtDenpyo is then left as
            ' it was.
            If gcnnMain.ExecuteAdapter(wstrSQL.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Try
            End If

            ' The module-level copy is what the rest of the screen works with after a successful
            ' load.
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            wintRtn = 0
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message ends with its declaring
            ' type and name after the exception text.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name()
        End Try
        Return wintRtn
    End Function

    '===============================================================================
    ' SQL文字列エスケープ
    '===============================================================================
    Private Function SqlEscape(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value stays inside its quoted SQL literal, e.g. AB'C
        ' becomes AB''C.
        Return Replace(PI_Value, "'", "''")
    End Function

    '===============================================================================
    ' 印刷対象抽出条件作成（SQL）
    '===============================================================================
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Clearing first keeps conditions from an earlier call from piling up.
        m_JokenSql.Length = 0
        Dim wdstSQL As New DataSet
        Dim wintRtn As Integer = -255
        ' Assigning the structure copies it, so the method reads a snapshot of m_Joken and never
        ' changes it.
        Dim wJoken As Joken
        '-------------------------------------------------------------------------------
        '　変数受け渡し
        '-------------------------------------------------------------------------------
        wJoken = m_Joken
        '-------------------------------------------------------------------------------
        m_JokenSql.AppendLine(" H.MIT_STATE <> 0 AND ")
        ' These fixed conditions apply in both branches: active quotation state, domestic
        ' customers with quotation printing enabled, and body lines that are neither denku C91 nor
        ' marked LOSS_FL = 1.
        m_JokenSql.AppendLine(" TK.GAIKOKU_FL = 0 AND ")
        m_JokenSql.AppendLine(" TK.MIT_PRN_FL <> 0 AND ")
        m_JokenSql.AppendLine(" B.DENKU_CD <> 'C91' AND ")
        m_JokenSql.AppendLine(" B.LOSS_FL <> 1 AND ")

        ' A given data number short-circuits all other filters; the result is 0 in both branches
        ' and PO_ErrMsg is never set here.
        If wJoken.MDataNo <> "" Then
            m_JokenSql.AppendLine(" H.MDATA_NO = '" & SqlEscape(wJoken.MDataNo) & "' AND ")
            wintRtn = 0
        Else
            '伝票発行区分
            Select Case wJoken.HakkoKbn
                ' DEN_FL is compared as a string literal here, while the update functions set it
                ' with the number 1.
                Case enmHakkoKbn.Yet
                    m_JokenSql.AppendLine(" H.DEN_FL = '0' AND ")
                Case enmHakkoKbn.Already
                    m_JokenSql.AppendLine(" H.DEN_FL = '1' AND ")
                Case enmHakkoKbn.All
                    'なにもしない
            End Select
            '更新日
            If wJoken.ChgYmdFr <> "" Then
                ' Day bounds are widened to the first and last second of the day so a CHG_YMD
                ' timestamp on either end day passes.
                m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(wJoken.ChgYmdFr) & " 00:00:00' AND ")
            End If
            If wJoken.ChgYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(wJoken.ChgYmdTo) & " 23:59:59' AND ")
            End If
            'WR発行対象
            If wJoken.WRRenkeiOnly = True Then
                ' Both conditions are needed: an empty name and the value '9' are each kept out
                ' when WR-linked only is requested.
                m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '' AND ")
                m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '9' AND ")
            End If
            '見積No
            If wJoken.MitNoFr.Trim() <> "" Then
                ' The string comparison is made at a fixed width: "99" becomes seven spaces plus
                ' "99" and "100" six spaces plus "100", so the two now compare in numeric order.
                m_JokenSql.AppendLine(" H.MIT_NO >= '" & SqlEscape(Trim(wJoken.MitNoFr).PadLeft(9)) & "' AND ")
            End If
            If wJoken.MitNoTo.Trim() <> "" Then
                m_JokenSql.AppendLine(" H.MIT_NO <= '" & SqlEscape(Trim(wJoken.MitNoTo).PadLeft(9)) & "' AND ")
            End If
            '伝票発行日
            If wJoken.DenYmdFr <> "" Then
                ' Slip dates are escaped but not reformatted, unlike the change dates above.
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & SqlEscape(wJoken.DenYmdFr) & "' AND ")
            End If
            If wJoken.DenYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & SqlEscape(wJoken.DenYmdTo) & "' AND ")
            End If
            If wJoken.TokskCd <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD = '" & SqlEscape(wJoken.TokskCd) & "' AND ")
            End If
            If wJoken.JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & SqlEscape(wJoken.JigyouCd) & "' AND ")
            End If
            If wJoken.BukaCd <> "" Then
                m_JokenSql.AppendLine(" H.BUKA_CD = '" & SqlEscape(wJoken.BukaCd) & "' AND ")
            End If
            If wJoken.TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & SqlEscape(wJoken.TanCd) & "' AND ")
            End If
            If wJoken.Tekiyou_Like <> "" Then
                ' The OR pair is wrapped in parentheses so it stays one term of the AND chain;
                ' without them the OR would split the whole WHERE clause. The N prefix makes the
                ' pattern a Unicode literal.
                m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(wJoken.Tekiyou_Like, False) & "%') OR " & " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(wJoken.Tekiyou_Like, False) & "%')) AND ")
            End If
            If wJoken.HinCd <> "" Then
                m_JokenSql.AppendLine(" B.HIN_CD = '" & SqlEscape(wJoken.HinCd) & "' AND ")
            End If
            If wJoken.HinNm_Like <> "" Then
                ' Product-name search matches either HIN_NM1 or KIKAKU, case-insensitively, as a
                ' substring.
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(wJoken.HinNm_Like, False) & "%') OR " & " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(wJoken.HinNm_Like, False) & "%')) AND ")
            End If
            If wJoken.Kenmei_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(wJoken.Kenmei_Like, False) & "%')) AND ")
            End If
            If wJoken.Bikou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(wJoken.Bikou_Like, False) & "%')OR " & " LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(wJoken.Bikou_Like, False) & "%')) AND ")
            End If
            ' Select Case True runs the first case whose test holds; an out-of-range Mark value
            ' matches none and adds nothing.
            Select Case True
                Case wJoken.Mark = enmMark.All
                    'なにもしない
                Case wJoken.Mark = enmMark.MarkOn
                    m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
                Case wJoken.Mark = enmMark.MarkOff
                    m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
            End Select
            If wJoken.Inpman <> "" Then
                m_JokenSql.AppendLine(" H.INPMAN = '" & SqlEscape(wJoken.Inpman) & "' AND ")
            End If

            '戻り値
            wintRtn = 0
        End If

        ' 0 in both branches; -255 is only the initial value.
        Return wintRtn
    End Function

    '===============================================================================
    ' 詳細データ印刷 --- 明細データ取得
    '===============================================================================
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim wstrSQL As New System.Text.StringBuilder
        Dim wintRtn As Integer = -255
        Dim wstrMitDataNo As String
        Try
            PO_ErrMsg = ""
            wstrSQL.Length = 0
            ' No DISTINCT here: one row per body line, carrying its header and master columns for
            ' the print layout.
            wstrSQL.AppendLine("SELECT ")
            wstrSQL.AppendLine(" H.DEN_YMD, ")
            wstrSQL.AppendLine(" H.MDATA_NO, ")
            wstrSQL.AppendLine(" H.MIT_NO, ")

            wstrSQL.AppendLine(" H.TOKSK_CD, ")
            wstrSQL.AppendLine(" H.TOKSK_NM1, ")
            wstrSQL.AppendLine(" H.TOKSK_NM2, ")
            wstrSQL.AppendLine(" H.GOTANTOU, ")
            wstrSQL.AppendLine(" H.TEKI_NM1, ")
            wstrSQL.AppendLine(" H.TEKI_NM2, ")
            wstrSQL.AppendLine(" H.TAX_PROC_FL, ")

            wstrSQL.AppendLine(" H.KENMEI, ")
            wstrSQL.AppendLine(" H.NOUNYU_NM1,  ")
            wstrSQL.AppendLine(" H.NOUNYU_NM2,  ")
            wstrSQL.AppendLine(" H.POST_NO AS NOUNYU_POST_NO,  ")
            wstrSQL.AppendLine(" H.ADR1 AS NOUNYU_ADR1,  ")
            wstrSQL.AppendLine(" H.ADR2 AS NOUNYU_ADR2,  ")
            wstrSQL.AppendLine(" H.TELNO AS NOUNYU_TELNO,  ")
            wstrSQL.AppendLine(" H.FAXNO AS NOUNYU_FAXNO,  ")

            wstrSQL.AppendLine(" H.NOUNYUKIGEN_NM, ")
            wstrSQL.AppendLine(" H.NOUNYUBASYO_NM, ")
            wstrSQL.AppendLine(" H.TORIHIKI_NM, ")
            wstrSQL.AppendLine(" H.YUKOKIGEN_NM, ")

            wstrSQL.AppendLine(" B.DENKU_CD, ")
            wstrSQL.AppendLine(" B.LINE_NO, ")
            wstrSQL.AppendLine(" B.TANKA_FL, ")
            wstrSQL.AppendLine(" B.IRI_SUR, ")
            wstrSQL.AppendLine(" B.CASE_SUR, ")
            wstrSQL.AppendLine(" B.JUR, ")
            wstrSQL.AppendLine(" B.SUR, ")
            wstrSQL.AppendLine(" B.TANI_NM, ")

            wstrSQL.AppendLine(" B.HIN_CD, ")
            wstrSQL.AppendLine(" B.HIN_NM1, ")
            wstrSQL.AppendLine(" B.KIKAKU, ")

            wstrSQL.AppendLine(" B.TANKA, ")
            wstrSQL.AppendLine(" B.ZEIOFF, ")
            wstrSQL.AppendLine(" B.KIN, ")
            wstrSQL.AppendLine(" B.IKKATUZEI, ")
            wstrSQL.AppendLine(" B.BIKOU, ")
            wstrSQL.AppendLine(" B.BIKOU2, ")
            wstrSQL.AppendLine(" B.ZEI, ")
            wstrSQL.AppendLine(" B.KAZEI_CD, ")
            wstrSQL.AppendLine(" B.ZEIRIT, ")

            ' IsNull turns missing master data from the LEFT JOINs into empty strings, so the
            ' print side gets '' rather than NULL.
            wstrSQL.AppendLine(" IsNull(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
            wstrSQL.AppendLine(" IsNull(HN.CASE_TANI_NM, '') AS CASE_TANI_NM, ")

            '----------- 2010.7.20
            wstrSQL.AppendLine(" TK.KEISYO_NM, ")
            wstrSQL.AppendLine(" TK.MIT_PRN_FL, ")
            wstrSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            wstrSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            wstrSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")

            wstrSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            wstrSQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")
            ' The company row is joined on the company code alone, so every line carries the same
            ' company name and invoice registration number.
            wstrSQL.AppendLine(" IsNull(KM.KAISYA_NM, '') AS KAISYA_NM, ")
            wstrSQL.AppendLine(" IsNull(KM.TAXINVOICE_NO, '') AS TAXINVOICE_NO, ")
            wstrSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            wstrSQL.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ")

            wstrSQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            wstrSQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            wstrSQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            wstrSQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3 ")
            '----------- 2010.7.20
            wstrSQL.AppendLine("FROM ")
            wstrSQL.AppendLine(" D01_MIT_HD AS H ")
            wstrSQL.AppendLine(" INNER JOIN D02_MIT_BD AS B ON B.MDATA_NO = H.MDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            '----------- 2010.7.20
            wstrSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(" LEFT JOIN M02_KAISYA AS KM ON KM.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The tax master is matched on tax code with ZEIBUN = 1 and without a company
            ' condition.
            wstrSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = 1 ")
            '----------- 2010.7.20
            wstrSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Only the fixed body-line exclusions apply here; the user's search filters are not
            ' reused, because the quotation numbers already pick the rows.
            wstrSQL.AppendLine("WHERE ")
            wstrSQL.AppendLine(" B.DENKU_CD <> 'C91' AND ")
            wstrSQL.AppendLine(" B.LOSS_FL <> 1 AND ")

            '見積No.一覧
            wstrMitDataNo = ""
            ' Joins the MDATA_NO values of m_dtPrintOn with commas, e.g. rows 101 and 205 give
            ' "101,205"; with no rows the list stays empty.
            For ii As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If ii = 0 Then
                    wstrMitDataNo = m_dtPrintOn.Rows(ii).Item("MDATA_NO")
                Else
                    wstrMitDataNo = wstrMitDataNo & "," & m_dtPrintOn.Rows(ii).Item("MDATA_NO")
                End If
            Next
            ' The numbers go into the IN list unquoted, as written by the loop above.
            wstrSQL.AppendLine(" (H.MDATA_NO IN (" & wstrMitDataNo & ")) AND  ")  'UPDATE 2010.11.07
            wstrSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(" ORDER BY ")
            ' Lines of one quotation stay together in line-number order, with quotations in the
            ' same order as the header list.
            wstrSQL.AppendLine(" H.DEN_YMD DESC, H.MDATA_NO DESC, B.LINE_NO ASC ")

            Try
                ' As in GetData_Denpyo, any old "Meisai" table is dropped first and a missing one
                ' is ignored.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception

            End Try
            If gcnnMain.ExecuteAdapter(wstrSQL.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Try
            End If

            ' Set only after a successful fill; on failure m_dtMeisai keeps its previous table.
            m_dtMeisai = PO_ds.Tables("Meisai")

            wintRtn = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod.ReflectedType.ToString & vbCrLf _
                        & sf.GetMethod.Name()
        End Try
        Return wintRtn
    End Function

    '===============================================================================
    ' 見積書発行区分更新
    '===============================================================================
    Public Function Update_DEN_FL(ByRef PO_ErrMsg As String) As Integer
        Dim wstrSQL As New System.Text.StringBuilder
        Dim wintRtnTrans As Com01Def.Com01Err
        ' Stays -255 unless every row is updated and the commit is reached.
        Dim wintRtn As Integer = -255
        Dim wblnTrans As Boolean = False
        Dim wdstDenpyo As DataSet
        Dim wstrMitDataNo As String
        Dim wintCntDenpyo As Integer
        Try
            PO_ErrMsg = ""
            '-------------------------------------------------------------------------------
            'トランザクションの開始
            '-------------------------------------------------------------------------------
            wintRtnTrans = gcnnMain.BeginTrans
            ' Any nonzero result means no transaction was started, so wblnTrans stays False and
            ' the Finally block does not roll back.
            If wintRtnTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Marks that a rollback is owed if anything after this point fails.
            wblnTrans = True
            '-------------------------------------------------------------------------------
            '発行対象データの更新
            '-------------------------------------------------------------------------------
            For wintCntDenpyo = 0 To m_dtPrintOn.Rows.Count - 1
                ' Every row of m_dtPrintOn is flagged inside the one transaction, so either all
                ' chosen quotations are marked issued or, after a failure, none are.
                wstrMitDataNo = m_dtPrintOn.Rows(wintCntDenpyo).Item("MDATA_NO")
                '更新対象データのロック
                wstrSQL.Length = 0
                ' The header row is read first; the result code of that read tells whether another
                ' process holds the row or has deleted it before the update is tried.
                wstrSQL.AppendLine("SELECT CNTER FROM D01_MIT_HD WHERE MDATA_NO = " & wstrMitDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                wdstDenpyo = New DataSet
                wintRtnTrans = gcnnMain.ExecuteAdapter(wstrSQL.ToString, wdstDenpyo)
                ' 0 continues to the update; lock, deleted and any other code each set a message
                ' naming the data number and leave through Exit Try, which jumps to Finally and
                ' rolls back.
                Select Case wintRtnTrans
                    Case 0
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（見積データNo= " & wstrMitDataNo & "）"
                        Exit Try
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（見積データNo= " & wstrMitDataNo & "）"
                        Exit Try
                    Case Else
                        PO_ErrMsg = "見積データのロックに失敗しました（見積データNo= " & wstrMitDataNo & "）"
                        Exit Try
                End Select
                ' The read result itself is not used; only the status code mattered.
                wdstDenpyo.Dispose()
                wdstDenpyo = Nothing
                '更新
                wstrSQL.Length = 0
                ' Sets the issued flag for this quotation within the company.
                wstrSQL.AppendLine("UPDATE D01_MIT_HD SET DEN_FL = 1 WHERE MDATA_NO = " & wstrMitDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
                ' A nonzero result ends the loop at this row and rolls back the rows already
                ' updated.
                wintRtnTrans = gcnnMain.RunSql(wstrSQL.ToString, 0)
                If wintRtnTrans <> 0 Then
                    PO_ErrMsg = "見積書発行フラグの更新に失敗しました（見積データNo= " & wstrMitDataNo & "）"
                    Exit Try
                End If
            Next
            '-------------------------------------------------------------------------------
            'コミット
            '-------------------------------------------------------------------------------
            gcnnMain.Commit()
            ' Cleared after the commit so the Finally block does not roll back committed work; if
            ' Commit throws, it stays True and the rollback runs.
            wblnTrans = False
            wintRtn = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name()
        Finally
            '-------------------------------------------------------------------------------
            'トランザクション中の終了処理
            '-------------------------------------------------------------------------------
            If wintRtn <> 0 And wblnTrans Then       'ｴﾗｰ発生ならロールバック
                ' Runs only when the function failed and a transaction was open, covering both
                ' Exit Try paths and exceptions.
                gcnnMain.RollBack()
                wblnTrans = False
            End If
        End Try
        Return wintRtn
    End Function

    '2023.7.8 add
    '===============================================================================
    ' 見積書発行区分（WR発行）更新
    '===============================================================================
    Public Function Update_DENHA_FL_WRUpload(ByVal PI_drPrintOn As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim wstrSQL As New System.Text.StringBuilder
        Dim wintRtnTrans As Com01Def.Com01Err
        ' Works like Update_DEN_FL but for the one row passed in, in its own transaction, without
        ' reading m_dtPrintOn.
        Dim wintRtn As Integer = -255
        Dim wblnTrans As Boolean = False
        Dim wdstDenpyo As DataSet
        Dim wstrMitDataNo As String
        Try
            PO_ErrMsg = ""
            '-------------------------------------------------------------------------------
            'トランザクションの開始
            '-------------------------------------------------------------------------------
            wintRtnTrans = gcnnMain.BeginTrans
            If wintRtnTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            wblnTrans = True
            '-------------------------------------------------------------------------------
            '発行対象データの更新
            '-------------------------------------------------------------------------------
            wstrMitDataNo = PI_drPrintOn.Item("MDATA_NO")
            '更新対象データのロック
            wstrSQL.Length = 0
            ' Same status read as in Update_DEN_FL: lock and deletion get their own messages, and
            ' any nonzero code aborts and rolls back.
            wstrSQL.AppendLine("SELECT CNTER FROM D01_MIT_HD WHERE MDATA_NO = " & wstrMitDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            wdstDenpyo = New DataSet
            wintRtnTrans = gcnnMain.ExecuteAdapter(wstrSQL.ToString, wdstDenpyo)
            Select Case wintRtnTrans
                Case 0
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（見積データNo= " & wstrMitDataNo & "）"
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています（見積データNo= " & wstrMitDataNo & "）"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積データのロックに失敗しました（見積データNo= " & wstrMitDataNo & "）"
                    Exit Try
            End Select
            wdstDenpyo.Dispose()
            wdstDenpyo = Nothing
            '更新
            wstrSQL.Length = 0
            ' Sets the same DEN_FL = 1 as the batch update, for this data number only.
            wstrSQL.AppendLine("UPDATE D01_MIT_HD SET DEN_FL = 1 WHERE MDATA_NO = " & wstrMitDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")
            wintRtnTrans = gcnnMain.RunSql(wstrSQL.ToString, 0)
            If wintRtnTrans <> 0 Then
                PO_ErrMsg = "見積書発行フラグの更新に失敗しました（見積データNo= " & wstrMitDataNo & "）"
                Exit Try
            End If
            '-------------------------------------------------------------------------------
            'コミット
            '-------------------------------------------------------------------------------
            gcnnMain.Commit()
            ' Cleared after the commit so the Finally block leaves the committed update alone.
            wblnTrans = False
            wintRtn = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name()
        Finally
            '-------------------------------------------------------------------------------
            'トランザクション中の終了処理
            '-------------------------------------------------------------------------------
            If wintRtn <> 0 And wblnTrans Then       'ｴﾗｰ発生ならロールバック
                ' Rolls back only if the transaction was opened and the function did not reach
                ' success.
                gcnnMain.RollBack()
                wblnTrans = False
            End If
        End Try
        Return wintRtn
    End Function

#Region "共有情報"
    '===============================================================================
    ' 運用管理区分：共有区分（運用情報マスタより読込）
    '===============================================================================
    Public Sub ReadUnyo_Kyoyu()
        ' Each setting is read under program key "DL01"; the values land in m_Joken, and the outer
        ' Catch absorbs any failure, so a read error leaves earlier values in place.
        Dim wstrKyoyuKbn As String = ""
        Try
            Dim wstrVal As String = ""
            '---------------------------------------------------------------------------
            '   数量小数点以下ゼロ表示
            '---------------------------------------------------------------------------
            FK01_GetUnyoInfoOne("DL01", "", "SUR_INJI_DEC_ZERO", wstrVal, wstrKyoyuKbn, "", "", "")
            ' CInt on an empty or non-numeric value throws and the inner Catch absorbs it, so a
            ' missing setting keeps the current value; "1" becomes Zero.
            Try
                m_Joken.SurInjiDecZero = CInt(wstrVal)
            Catch ex As Exception
            End Try
            '---------------------------------------------------------------------------
            '   重量小数点以下ゼロ表示
            '---------------------------------------------------------------------------
            wstrVal = ""
            FK01_GetUnyoInfoOne("DL01", "", "JUR_INJI_DEC_ZERO", wstrVal, wstrKyoyuKbn, "", "", "")
            Try
                m_Joken.JurInjiDecZero = CInt(wstrVal)
            Catch ex As Exception
            End Try
            '---------------------------------------------------------------------------
            '   単価小数点以下ゼロ表示
            '---------------------------------------------------------------------------
            wstrVal = ""
            FK01_GetUnyoInfoOne("DL01", "", "TANKA_INJI_DEC_ZERO", wstrVal, wstrKyoyuKbn, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(wstrVal)
            Catch ex As Exception
            End Try
            '-------------------------------------------------------------------------------
            '   品名印字:0:コード名称印字 1:コード名印字
            '-------------------------------------------------------------------------------
            wstrVal = ""
            FK01_GetUnyoInfoOne("DL01", "", "INJI_HIN_CD", wstrVal, wstrKyoyuKbn, "", "", "")
            ' Only the text "0" turns the flag off; "1", an empty value or anything else leaves it
            ' True. The three flags below follow the same rule.
            If wstrVal = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If
            '-------------------------------------------------------------------------------
            '   品名２印字
            '-------------------------------------------------------------------------------
            wstrVal = ""
            FK01_GetUnyoInfoOne("DL01", "", "INJI_HIN_NM2", wstrVal, wstrKyoyuKbn, "", "", "")
            If wstrVal = "0" Then
                m_Joken.InjiHinNm2 = False
            Else
                m_Joken.InjiHinNm2 = True
            End If
            '------------------------------------------------------------------------
            '   区分項目印字
            '------------------------------------------------------------------------
            wstrVal = ""
            FK01_GetUnyoInfoOne("DL01", "", "INJI_KUBUN_KISAI", wstrVal, wstrKyoyuKbn, "", "", "")
            If wstrVal = "0" Then
                m_Joken.injiKubunKisai = False
            Else
                m_Joken.injiKubunKisai = True
            End If
            '------------------------------------------------------------------------
            '   インボイス制度登録番号印字  2023.3.22 add
            '------------------------------------------------------------------------
            wstrVal = ""
            FK01_GetUnyoInfoOne("DL01", "", "INJI_TAXINVOICE_NO", wstrVal, wstrKyoyuKbn, "", "", "")
            If wstrVal = "0" Then
                m_Joken.injiTaxInvoiceNo = False
            Else
                m_Joken.injiTaxInvoiceNo = True
            End If
            '-------------------------------------------------------------------------------
            '   WR即時印刷
            '-------------------------------------------------------------------------------
            wstrVal = ""
            FK01_GetUnyoInfoOne("DL01", "", "WrOn_Mitumori_Sd", wstrVal, wstrKyoyuKbn, "", "", "")
            ' Same rule as the flags above, written as one expression: anything other than "0",
            ' including an empty value, gives True.
            m_Joken.WrOn_Mitumori_Sd = (wstrVal <> "0")

        Catch ex As Exception
        End Try
    End Sub
    '===============================================================================
    ' 運用管理区分：共有区分（運用情報マスタへ書込）
    '===============================================================================
    Public Sub WriteUnyo_Kyoyu()
        Dim wstrKyoyuKbn As String = ""

        ' Mirror of ReadUnyo_Kyoyu: enums are stored as their integer text and flags as "1" or
        ' "0", so a value written here reads back unchanged; failures are absorbed by the empty
        ' Catch.
        Try
            '-------------------------------------------------------------------------------
            '   数量小数点以下ゼロ表示
            '-------------------------------------------------------------------------------
            FK01_WriteUnyoInfo("DL01", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, wstrKyoyuKbn, True, True, "", "", "", "")
            '-------------------------------------------------------------------------------
            '   重量小数点以下ゼロ表示
            '-------------------------------------------------------------------------------
            FK01_WriteUnyoInfo("DL01", "", "JUR_INJI_DEC_ZERO", CInt(m_Joken.JurInjiDecZero).ToString, wstrKyoyuKbn, True, True, "", "", "", "")
            '-------------------------------------------------------------------------------
            '   単価小数点以下ゼロ表示
            '-------------------------------------------------------------------------------
            FK01_WriteUnyoInfo("DL01", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, wstrKyoyuKbn, True, True, "", "", "", "")
            '-------------------------------------------------------------------------------
            '   品名印字:0:コード名称印字 1:コード名印字
            '-------------------------------------------------------------------------------
            If m_Joken.InjiHinCd = True Then
                ' True is written as "1"; ReadUnyo_Kyoyu treats any value other than "0" as True.
                FK01_WriteUnyoInfo("DL01", "", "INJI_HIN_CD", "1", wstrKyoyuKbn, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL01", "", "INJI_HIN_CD", "0", wstrKyoyuKbn, True, True, "", "", "", "")
            End If
            '-------------------------------------------------------------------------------
            '   品名２印字
            '-------------------------------------------------------------------------------
            If m_Joken.InjiHinNm2 = True Then
                FK01_WriteUnyoInfo("DL01", "", "INJI_HIN_NM2", "1", wstrKyoyuKbn, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL01", "", "INJI_HIN_NM2", "0", wstrKyoyuKbn, True, True, "", "", "", "")
            End If
            '--------------------------------------------------------------------------------
            '   区分項目印字
            '--------------------------------------------------------------------------------
            If m_Joken.injiKubunKisai = True Then
                FK01_WriteUnyoInfo("DL01", "", "INJI_KUBUN_KISAI", "1", wstrKyoyuKbn, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL01", "", "INJI_KUBUN_KISAI", "0", wstrKyoyuKbn, True, True, "", "", "", "")
            End If
            '--------------------------------------------------------------------------------
            '   インボイス制度登録番号印字  2023.3.22 add
            '--------------------------------------------------------------------------------
            If m_Joken.injiTaxInvoiceNo = True Then
                FK01_WriteUnyoInfo("DL01", "", "INJI_TAXINVOICE_NO", "1", wstrKyoyuKbn, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL01", "", "INJI_TAXINVOICE_NO", "0", wstrKyoyuKbn, True, True, "", "", "", "")
            End If

            '-------------------------------------------------------------------------------
            '   WR即時印刷
            '-------------------------------------------------------------------------------
            FK01_WriteUnyoInfo("DL01", "", "WrOn_Mitumori_Sd", If(m_Joken.WrOn_Mitumori_Sd = True, "1", "0"), wstrKyoyuKbn, True, True, "", "", "", "")

        Catch ex As Exception
        End Try
    End Sub

#End Region
End Module
