''' <summary>
''' Builds and runs the queries behind a slip list that prints packing lists and invoices, and saves
''' the print options. Search settings sit in the Joken structure held in m_Joken. SubMakeJokenSql
''' turns m_Joken into a chain of "condition AND" fragments in the shared m_JokenSql. GetData_Denpyo
''' puts that chain after WHERE, closes it with the company-code test and keeps the header rows in
''' m_dtDenpyo. GetData_Meisai reads detail lines for the DATA_NO values in m_dtPrintOn into
''' m_dtMeisai, and the two UpdateFl functions mark a slip as printed. ReadUnyo_Kyoyu and
''' WriteUnyo_Kyoyu load and store the print options under the "DL43" setting group.
''' </summary>
Module MDL_DL43_001

    '****************************************************
    'システム定数定義
    '****************************************************
    Public m_JokenSql As New System.Text.StringBuilder

    '****************************************************
    'システム列挙体定義
    '****************************************************
    Enum enmMark
        ''' <summary>
        ''' All adds no condition; MarkOn and MarkOff filter detail lines on B.CHECK_MK = 1 and 0.
        ''' </summary>
        All
        MarkOn
        MarkOff
    End Enum
    Enum enmKeijoFl
        ''' <summary>
        ''' All adds no condition; FlgOn and FlgOff filter headers on H.KEIJO_FL = 1 and 0.
        ''' </summary>
        All
        FlgOn
        FlgOff
    End Enum
    Enum enmHakkoKbn
        ''' <summary>
        ''' Yet filters on the print flags being '0' and Already on '1', using the Packing/Invoice
        ''' choices that belong to that mode; All adds no flag condition.
        ''' </summary>
        All
        Yet
        Already
    End Enum
    Enum enmInjiDecimalZero
        ''' <summary>
        ''' Stored as its integer value (Nasi 0, Zero 1) by WriteUnyo_Kyoyu and read back with CInt
        ''' by ReadUnyo_Kyoyu.
        ''' </summary>
        Nasi
        Zero
    End Enum

    '****************************************************
    'システム構造体定義
    '****************************************************
    Structure Joken
        ''' <summary>
        ''' For the string conditions, "" means no condition, and SubMakeJokenSql tests each of them
        ''' against "".
        ''' </summary>
        Dim HakkoKbn As enmHakkoKbn
        ''' <summary>
        ''' The HakkoMi pair is read only when HakkoKbn is Yet, and the HakkoSumi pair only when it
        ''' is Already. If both members of the pair in use are False, no flag condition is added at
        ''' all.
        ''' </summary>
        Dim HakkoMi_Packing As Boolean
        Dim HakkoMi_Invoice As Boolean
        Dim HakkoSumi_Packing As Boolean
        Dim HakkoSumi_Invoice As Boolean
        ''' <summary>
        ''' Passed through Val, so only leading digits count. "12a" searches DATA_NO = 12, and "abc"
        ''' searches DATA_NO = 0.
        ''' </summary>
        Dim DataNo As String
        Dim KeijoFl As enmKeijoFl
        ''' <summary>
        ''' Made inclusive by adding 00:00:00 to the From date and 23:59:59 to the To date.
        ''' </summary>
        Dim ChgYmdFr As String
        Dim ChgYmdTo As String
        ''' <summary>
        ''' These print options are saved and loaded by WriteUnyo_Kyoyu and ReadUnyo_Kyoyu, and they
        ''' are not used in the search SQL.
        ''' </summary>
        Dim UseSignGazo As Boolean
        Dim SurInjiDecZero As enmInjiDecimalZero
        Dim JurInjiDecZero As enmInjiDecimalZero
        Dim TankaInjiDecZero As enmInjiDecimalZero
        Dim InjiHinCd As Boolean
        Dim InjiHinNm2 As Boolean

        ''' <summary>
        ''' Slip numbers are turned into numbers with Val, while the order number and date bounds
        ''' are inserted as quoted text.
        ''' </summary>
        Dim DenNoFr As String
        Dim DenNoTo As String
        Dim JyuNoFr As String
        Dim JyuNoTo As String
        Dim DenYmdFr As String
        Dim DenYmdTo As String
        Dim TokskCd As String
        ''' <summary>
        ''' Every _Like field becomes a case-insensitive partial match: the value is wrapped in %
        ''' and both sides are passed through LOWER.
        ''' </summary>
        Dim TokskNm_Like As String
        Dim NounyuCd As String
        Dim NounyuNm_Like As String
        Dim JigyouCd As String
        Dim BukaCd As String
        Dim TanCd As String
        Dim Tekiyou_Like As String
        Dim TokskTno_Like As String
        Dim HinCd As String
        Dim HinNm_Like As String
        Dim Kenmei_Like As String
        Dim Bikou_Like As String
        Dim Mark As enmMark
        Dim Inpman As String

        Dim SortTokskCd As Boolean

        ''' <summary>
        ''' Resets every condition to its starting value. The slip list starts on unprinted slips
        ''' with both document types selected.
        ''' </summary>
        Public Sub Initialize()
            Me.HakkoKbn = enmHakkoKbn.Yet
            Me.HakkoMi_Packing = True
            Me.HakkoMi_Invoice = True
            Me.HakkoSumi_Packing = False
            Me.HakkoSumi_Invoice = False
            Me.DataNo = ""
            Me.KeijoFl = enmKeijoFl.All
            Me.ChgYmdFr = ""
            Me.ChgYmdTo = ""
            Me.UseSignGazo = False
            Me.SurInjiDecZero = enmInjiDecimalZero.Nasi
            Me.JurInjiDecZero = enmInjiDecimalZero.Nasi
            Me.TankaInjiDecZero = enmInjiDecimalZero.Nasi

            Me.InjiHinCd = True
            Me.InjiHinNm2 = True

            ' ReadUnyo_Kyoyu writes into m_Joken, not into Me. When this runs on m_Joken, the
            ' stored options overwrite the defaults set above, so those defaults remain only where
            ' a key is missing, empty or unreadable.
            Call ReadUnyo_Kyoyu()
            Me.DenNoFr = ""
            Me.DenNoTo = ""
            Me.JyuNoFr = ""
            Me.JyuNoTo = ""
            Me.DenYmdFr = ""
            Me.DenYmdTo = ""
            Me.TokskCd = ""
            Me.TokskNm_Like = ""
            Me.NounyuCd = ""
            Me.NounyuNm_Like = ""

            ' The business-unit filter starts as the login's unit only when the
            ' gunyKNSK_INIT_JIGYOU setting says so; otherwise "" leaves it unfiltered.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.JigyouCd = gstrInpJigyou
            Else
                Me.JigyouCd = ""
            End If

            Me.BukaCd = ""
            Me.TanCd = ""
            Me.Tekiyou_Like = ""
            Me.TokskTno_Like = ""
            Me.HinCd = ""
            Me.HinNm_Like = ""
            Me.Kenmei_Like = ""
            Me.Bikou_Like = ""
            Me.Mark = enmMark.All
            Me.Inpman = ""

            Me.SortTokskCd = False

        End Sub
    End Structure

    '********************************************************************************
    '　機能：伝票データ取得
    '　引数：PO_ds       (MO)取得データ
    '　　　：PO_ErrMsg   (MI)エラーメッセージ
    '　戻値：0-成功、それ以外-失敗
    '********************************************************************************
    Public Function GetData_Denpyo(ByRef PO_ds As System.Data.DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Assembles the header query; its WHERE part comes from m_Joken through SubMakeJokenSql.
        Dim w_sql As New System.Text.StringBuilder
        ' This value is what gets returned unless every step succeeds. Both the load failure and
        ' the exception path return -255.
        Dim w_Ret As Integer = -255 '有り得ないリターンコード
        Dim w_Stack As System.Diagnostics.StackFrame

        Try
            '初期化
            PO_ErrMsg = ""
            w_sql.Length = 0

            w_sql.AppendLine("SELECT A.* FROM ")

            w_sql.AppendLine("(")

            ' The join to detail lines B repeats a header once per matching line, so DISTINCT
            ' brings it back to one row per slip. Every selected column comes from the header or
            ' from a per-header lookup.
            w_sql.AppendLine("SELECT DISTINCT ")
            w_sql.AppendLine(" H.DEN_YMD, ")
            w_sql.AppendLine(" H.DEN_NO, ")
            w_sql.AppendLine(" H.DATA_NO, ")
            w_sql.AppendLine(" H.TOKSK_CD, ")
            w_sql.AppendLine(" H.TOKSK_NM1, ")
            w_sql.AppendLine(" H.NOUNYU_NM1, ")
            w_sql.AppendLine(" H.PACKLIST_FL, ")
            w_sql.AppendLine(" H.INVOICE_FL, ")
            w_sql.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            w_sql.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM ")

            w_sql.AppendLine("FROM ")
            w_sql.AppendLine(" D11_URI_HD AS H ")
            ' Detail lines are joined so that line-level conditions (JYU_NO, HIN_CD, BIKOU,
            ' CHECK_MK, DENKU_CD) can choose slips. A slip is listed if any of its lines match.
            ' Every join is also limited to the current company gstrKaiCd.
            w_sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            w_sql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The LEFT JOINs keep slips whose staff or input user has no M29_TANTO row, and IsNull
            ' shows "" for those names.
            w_sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            w_sql.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")

            '条件SQL
            Call SubMakeJokenSql(PO_ErrMsg)

            ' The return value and message of SubMakeJokenSql are not checked. Its fragments end
            ' in AND, so the company test below finishes the clause. Example with DataNo "15" and
            ' the Yet defaults: WHERE TK.GAIKOKU_FL = 1 AND H.DEN_NO <> 999999999 AND B.DENKU_CD
            ' <> 591 AND H.DATA_NO = 15 AND (H.PACKLIST_FL = '0' OR H.INVOICE_FL = '0') AND
            ' H.KAISYA_CD = '…'.
            w_sql.AppendLine("WHERE ")
            w_sql.Append(m_JokenSql)
            w_sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            w_sql.AppendLine(") AS A ")

            w_sql.AppendLine(" ORDER BY ")
            ' Newest slip date first; DATA_NO decides the order within the same date.
            w_sql.AppendLine(" A.DEN_YMD DESC, A.DATA_NO DESC ")

            '追加される前に以前のを削除しておく。
            Try
                ' Drops the previous Denpyo table so each load starts without it. On the first
                ' call there is no such table, and the error Remove raises is ignored.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception
                'エラー無視
            End Try

            'データセット取得
            If gcnnMain.ExecuteAdapter(w_sql.ToString, PO_ds, "Denpyo") < 0 Then
                ' A negative ExecuteAdapter result is treated as a failed read, and -255 is
                ' returned with this message.
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Return w_Ret
            Else
                '取得データをモジュール変数にコピー
                m_dtDenpyo = PO_ds.Tables("Denpyo")
            End If

            ' On this path m_dtDenpyo refers to the same DataTable object as PO_ds, so later
            ' changes through either one are seen by both.
            w_Ret = 0
        Catch ex As Exception
            ' The new StackTrace is taken here, so frame 0 is this method. The message names this
            ' module and method, not the place where the exception began.
            w_Stack = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Stack.GetMethod().ReflectedType.ToString & vbCrLf & w_Stack.GetMethod().Name
        End Try

        Return w_Ret
    End Function

    ''' <summary>
    ''' Rebuilds m_JokenSql from m_Joken. It always returns 0 and never sets PO_ErrMsg; conversion
    ''' errors in the helpers it calls are not caught here.
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        '****************************************************
        '検索条件Sqlを作成
        '****************************************************
        m_JokenSql.Length = 0

        Dim w_ds As New DataSet
        Dim w_Ret As Integer = -255 '有り得ないリターンコード

        With m_Joken

            ' These three conditions are always present: the customer's GAIKOKU_FL must be 1,
            ' DEN_NO 999999999 is excluded, and lines with DENKU_CD 591 are left out.
            m_JokenSql.AppendLine(" TK.GAIKOKU_FL = " & 1 & " AND ")
            m_JokenSql.AppendLine(" H.DEN_NO <> " & 999999999 & " AND ")
            '税金明細は抜く
            m_JokenSql.AppendLine(" B.DENKU_CD <> 591 AND ")

            If .DataNo <> "" Then
                m_JokenSql.AppendLine(" H.DATA_NO = " & Val(.DataNo) & " AND ")
            End If

            ' Example: Yet with only HakkoMi_Packing set adds H.PACKLIST_FL = '0'. With both set,
            ' a slip still missing either document matches.
            Select Case .HakkoKbn
                Case enmHakkoKbn.Yet
                    If .HakkoMi_Packing And .HakkoMi_Invoice Then
                        m_JokenSql.AppendLine(" (H.PACKLIST_FL = '0' OR H.INVOICE_FL = '0') AND ")
                    ElseIf .HakkoMi_Packing Then
                        m_JokenSql.AppendLine(" H.PACKLIST_FL = '0' AND ")
                    ElseIf .HakkoMi_Invoice Then
                        m_JokenSql.AppendLine(" H.INVOICE_FL = '0' AND ")
                    End If
                Case enmHakkoKbn.Already
                    If .HakkoSumi_Packing And .HakkoSumi_Invoice Then
                        m_JokenSql.AppendLine(" (H.PACKLIST_FL = '1' OR H.INVOICE_FL = '1') AND ")
                    ElseIf .HakkoSumi_Packing Then
                        m_JokenSql.AppendLine(" H.PACKLIST_FL = '1' AND ")
                    ElseIf .HakkoSumi_Invoice Then
                        m_JokenSql.AppendLine(" H.INVOICE_FL = '1' AND ")
                    End If
            End Select

            If .KeijoFl = enmKeijoFl.FlgOn Then
                m_JokenSql.AppendLine(" H.KEIJO_FL = 1 AND ")
            ElseIf .KeijoFl = enmKeijoFl.FlgOff Then
                m_JokenSql.AppendLine(" H.KEIJO_FL = 0 AND ")
            End If
            If .ChgYmdFr <> "" Then
                ' The date from Com06_DayFmt gets a time added, so a change on the To date up to
                ' 23:59:59 still matches.
                m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
            End If
            If .ChgYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")
            End If

            If .DenNoFr <> "" Then
                m_JokenSql.AppendLine(" H.DEN_NO >= " & Val(.DenNoFr) & " AND ")
            End If
            If .DenNoTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_NO <= " & Val(.DenNoTo) & " AND ")
            End If
            ' A value made only of spaces is treated as empty, but any other value is passed on
            ' with its spaces kept.
            If .JyuNoFr.Trim <> "" Then
                m_JokenSql.AppendLine(" B.JYU_NO >= '" & Com06_ForSql(.JyuNoFr, False) & "' AND ")
            End If
            If .JyuNoTo.Trim <> "" Then
                m_JokenSql.AppendLine(" B.JYU_NO <= '" & Com06_ForSql(.JyuNoTo, False) & "' AND ")
            End If
            If .DenYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & Com06_ForSql(.DenYmdFr, False) & "' AND ")
            End If
            If .DenYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & Com06_ForSql(.DenYmdTo, False) & "' AND ")
            End If
            If .TokskCd <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD = '" & Com06_ForSql(.TokskCd, False) & "' AND ")
            End If
            If .TokskNm_Like <> "" Then
                ' The parentheses keep the OR inside one term of the AND chain. Without them, a
                ' match on TOKSK_NM2 alone would get past every other condition. The N prefix
                ' keeps the pattern as Unicode text.
                m_JokenSql.AppendLine(" (LOWER(H.TOKSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(.TokskNm_Like, False) & "%') OR " & _
                                      " LOWER(H.TOKSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(.TokskNm_Like, False) & "%')) AND ")
            End If
            If .NounyuCd <> "" Then
                m_JokenSql.AppendLine(" H.NOUNYU_CD = '" & Com06_ForSql(.NounyuCd, False) & "' AND ")
            End If
            If .NounyuNm_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.NOUNYU_NM1) LIKE LOWER( N'%" & Com06_ForSql(.NounyuNm_Like, False) & "%') OR " & _
                                      " LOWER(H.NOUNYU_NM2) LIKE LOWER( N'%" & Com06_ForSql(.NounyuNm_Like, False) & "%')) AND ")
            End If
            If .JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND ")
            End If
            If .BukaCd <> "" Then
                m_JokenSql.AppendLine(" H.BUKA_CD = '" & Com06_ForSql(.BukaCd, False) & "' AND ")
            End If
            If .TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
            End If
            If .Tekiyou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR " & _
                                      " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
            End If
            If .TokskTno_Like <> "" Then
                m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) LIKE LOWER( N'%" & Com06_ForSql(.TokskTno_Like, False) & "%') AND ")
            End If
            If .HinCd <> "" Then
                ' Item conditions look at detail lines. Because of DISTINCT, a slip shows once
                ' even if several of its lines match.
                m_JokenSql.AppendLine(" B.HIN_CD = '" & Com06_ForSql(.HinCd, False) & "' AND ")
            End If
            If .HinNm_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%') OR " & _
                                      " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
            End If
            If .Kenmei_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
            End If
            If .Bikou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
            End If

            If .Mark = enmMark.MarkOn Then
                m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
            ElseIf .Mark = enmMark.MarkOff Then
                m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
            End If

            If .Inpman <> "" Then
                m_JokenSql.AppendLine(" H.INPMAN = '" & Com06_ForSql(.Inpman, False) & "' AND ")
            End If

        End With

        ' Reaches here on every path through the method, so the result is always 0.
        w_Ret = 0

        Return w_Ret
    End Function

    '********************************************************************************
    '　機能：明細データ取得
    '　引数：PO_ds       (MO)取得データ
    '　　　：PO_ErrMsg   (MI)エラーメッセージ
    '　戻値：0-成功、それ以外-失敗
    '********************************************************************************
    Public Function GetData_Meisai(ByRef PO_ds As System.Data.DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Builds one row per detail line for the slips chosen for printing. Each row also carries
        ' its header, customer, delivery and currency columns for the report.
        Dim w_sql As New System.Text.StringBuilder
        Dim w_Ret As Integer = -255 '有り得ないリターンコード
        Dim w_Stack As System.Diagnostics.StackFrame
        Dim w_DataNo As String

        Try
            '初期化
            PO_ErrMsg = ""
            w_sql.Length = 0

            w_sql.AppendLine("SELECT ")
            w_sql.AppendLine(" H.DEN_YMD, ")
            w_sql.AppendLine(" H.DEN_NO, ")
            w_sql.AppendLine(" H.DATA_NO, ")
            w_sql.AppendLine(" H.TOKSK_NM1, ")
            w_sql.AppendLine(" H.TOKSK_NM2, ")
            w_sql.AppendLine(" TK.ADR1 AS TOKSK_ADR1, ")
            w_sql.AppendLine(" TK.ADR2 AS TOKSK_ADR2, ")
            w_sql.AppendLine(" TK.ADR3 AS TOKSK_ADR3, ")
            w_sql.AppendLine(" TK.ADR4 AS TOKSK_ADR4, ")
            w_sql.AppendLine(" TK.TELNO AS TOKSK_TEL, ")
            w_sql.AppendLine(" TK.FAXNO AS TOKSK_FAX, ")
            w_sql.AppendLine(" H.GOTANTOU, ")
            w_sql.AppendLine(" H.NOUNYU_NM1, ")
            w_sql.AppendLine(" H.NOUNYU_NM2, ")
            w_sql.AppendLine(" H.ADR1 AS NOUNYU_ADR1, ")
            w_sql.AppendLine(" H.ADR2 AS NOUNYU_ADR2, ")
            w_sql.AppendLine(" H.ADR3 AS NOUNYU_ADR3, ")
            w_sql.AppendLine(" H.ADR4 AS NOUNYU_ADR4, ")
            w_sql.AppendLine(" H.TELNO AS NOUNYU_TEL, ")
            w_sql.AppendLine(" H.FAXNO AS NOUNYU_FAX, ")
            w_sql.AppendLine(" H.NOUNYU_GOTANTOU, ")
            w_sql.AppendLine(" H.TOKSK_TNO AS URI_TOKSK_TNO, ")
            w_sql.AppendLine(" H.SHIP_VIA, ")
            w_sql.AppendLine(" H.VESSEL_NAME_TITLE, ")
            w_sql.AppendLine(" H.VESSEL_NAME, ")
            w_sql.AppendLine(" H.TEKI_NM1, ")
            w_sql.AppendLine(" H.TEKI_NM2, ")
            w_sql.AppendLine(" H.TUKA_CD, ")
            w_sql.AppendLine(" B.JYU_NO, ")
            w_sql.AppendLine(" B.DENKU_CD, ")
            w_sql.AppendLine(" B.LINE_NO, ")
            w_sql.AppendLine(" B.TANKA_FL, ")
            w_sql.AppendLine(" B.JUR, ")
            w_sql.AppendLine(" B.SUR, ")
            w_sql.AppendLine(" B.TANI_NM, ")
            w_sql.AppendLine(" B.HIN_CD, ")
            w_sql.AppendLine(" B.HIN_NM1, ")
            w_sql.AppendLine(" B.KIKAKU, ")
            w_sql.AppendLine(" B.GAI_TANKA, ")
            w_sql.AppendLine(" B.GAI_KIN, ")
            ' The LEFT JOINs to order headers, staff, currencies and per-customer item print names
            ' can find no row. IsNull then turns the result into "" or 0, so the report never sees
            ' nulls from these tables.
            w_sql.AppendLine(" IsNull(JH.TOKSK_TNO, '') AS JYU_TOKSK_TNO, ")
            w_sql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            w_sql.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            w_sql.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            w_sql.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")
            w_sql.AppendLine(" IsNull(TN.GAZO_FILE_NM, '') AS GAZO_FILE_NM, ")
            ' When the slip's currency has no M65_TUKA row, the price and amount digit counts come
            ' back as 0.
            w_sql.AppendLine(" IsNull(TU.TANKA_KETA, 0) AS TANKA_KETA, ")
            w_sql.AppendLine(" IsNull(TU.KIN_KETA, 0) AS KIN_KETA, ")
            w_sql.AppendLine(" IsNull(TU.TUKA_KIGO, '') AS TUKA_KIGO ")

            w_sql.AppendLine("FROM ")
            w_sql.AppendLine(" D11_URI_HD AS H ")
            w_sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            w_sql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            w_sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            w_sql.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON B.JDATA_NO = JH.JDATA_NO AND JH.KAISYA_CD = '" & gstrKaiCd & "' ")
            w_sql.AppendLine(" LEFT JOIN M65_TUKA AS TU ON TU.TUKA_CD = H.TUKA_CD AND TU.KAISYA_CD = '" & gstrKaiCd & "' ")
            w_sql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")

            w_sql.AppendLine("WHERE ")

            ' Leaves out DENKU_CD 591 lines and the line whose number equals gunyTAX_LAST_LINE_NO.
            w_sql.AppendLine(" B.DENKU_CD <> 591 AND ")
            w_sql.AppendLine(" B.LINE_NO <> " & gunyTAX_LAST_LINE_NO & " AND ")
            w_DataNo = ""
            ' Joins the DATA_NO values of m_dtPrintOn with commas. Rows 12, 15 and 20 give
            ' H.DATA_NO IN (12,15,20). With no rows the list is empty and the statement reads IN
            ' (), so m_dtPrintOn needs at least one row before this call.
            For ii As Integer = 0 To (m_dtPrintOn.Rows.Count - 1)
                If ii = 0 Then
                    w_DataNo = m_dtPrintOn.Rows(ii).Item("DATA_NO")
                Else
                    w_DataNo = w_DataNo & "," & m_dtPrintOn.Rows(ii).Item("DATA_NO")
                End If
            Next
            w_sql.AppendLine(" (H.DATA_NO IN (" & w_DataNo & ")) AND  ")

            w_sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            w_sql.AppendLine(" ORDER BY ")
            ' Slips keep the same order as in GetData_Denpyo, and within each slip the lines run
            ' in LINE_NO order.
            w_sql.AppendLine(" H.DEN_YMD DESC, H.DATA_NO DESC, B.LINE_NO ASC ")

            '追加される前に以前のを削除しておく。
            Try
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception
                'エラー無視
            End Try

            'データセット取得
            If gcnnMain.ExecuteAdapter(w_sql.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Return w_Ret
            Else
                ' Like m_dtDenpyo, m_dtMeisai refers to the same table object as PO_ds.
                m_dtMeisai = PO_ds.Tables("Meisai")
            End If

            w_Ret = 0
        Catch ex As Exception
            w_Stack = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Stack.GetMethod().ReflectedType.ToString & vbCrLf & w_Stack.GetMethod().Name
        End Try

        Return w_Ret
    End Function

    '********************************************************************************
    '　機能：伝票データ更新
    '　引数：PI_DataNo      (MI)取得データ
    '　　　：PO_ErrMsg      (MI)エラーメッセージ
    '　戻値：0-成功、それ以外-失敗
    '********************************************************************************
    Public Function UpdateFl_PackingList(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Marks one slip as having its packing list printed. After this it no longer matches the
        ' Yet search with only packing lists selected.
        Dim w_sql As New System.Text.StringBuilder
        Dim w_Ret As Integer = -255 '有り得ないリターンコード
        Dim w_Stack As System.Diagnostics.StackFrame

        Try
            '初期化
            PO_ErrMsg = ""
            w_sql.Length = 0

            ' Only the row with this DATA_NO in the current company is changed. A number with no
            ' matching row changes nothing and is not reported here as an error.
            w_sql.AppendLine("UPDATE D11_URI_HD SET PACKLIST_FL = 1 WHERE DATA_NO = " & PI_DataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")

            'データセット更新
            If gcnnMain.RunSql(w_sql.ToString, 0) <> 0 Then
                ' Any nonzero RunSql result counts as failure and returns -255.
                PO_ErrMsg = "PACKING LIST発行フラグの更新に失敗しました"
                Return w_Ret
            End If

            w_Ret = 0
        Catch ex As Exception
            w_Stack = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Stack.GetMethod().ReflectedType.ToString & vbCrLf & w_Stack.GetMethod().Name
        End Try

        Return w_Ret
    End Function

    '********************************************************************************
    '　機能：伝票データ更新
    '　引数：PI_DataNo      (MI)取得データ
    '　　　：PO_ErrMsg      (MI)エラーメッセージ
    '　戻値：0-成功、それ以外-失敗
    '********************************************************************************
    Public Function UpdateFl_Invoice(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Same as UpdateFl_PackingList but for INVOICE_FL, so the invoice and packing list flags
        ' are kept apart for each slip.
        Dim w_sql As New System.Text.StringBuilder
        Dim w_Ret As Integer = -255 '有り得ないリターンコード
        Dim w_Stack As System.Diagnostics.StackFrame

        Try
            '初期化
            PO_ErrMsg = ""
            w_sql.Length = 0

            w_sql.AppendLine("UPDATE D11_URI_HD SET INVOICE_FL = 1 WHERE DATA_NO = " & PI_DataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")

            'データセット更新
            If gcnnMain.RunSql(w_sql.ToString, 0) <> 0 Then
                PO_ErrMsg = "INVOICE発行フラグの更新に失敗しました"
                Return w_Ret
            End If

            w_Ret = 0
        Catch ex As Exception
            w_Stack = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Stack.GetMethod().ReflectedType.ToString & vbCrLf & w_Stack.GetMethod().Name
        End Try

        Return w_Ret
    End Function

    ''' <summary>
    ''' Loads the six stored print options into m_Joken. Every error is ignored, so an option that
    ''' can't be read keeps its current value.
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()

        Dim w_Msg As String = ""

        Try

            Dim w_Value As String = ""
            'サイン用の画像を使用する
            FK01_GetUnyoInfoOne("DL43", "", "USE_SIGN_GAZO", w_Value, w_Msg, "", "", "")
            ' Only "1" turns the sign image on; an empty or any other value turns it off.
            If w_Value = "1" Then
                m_Joken.UseSignGazo = True
            Else
                m_Joken.UseSignGazo = False
            End If

            '数量小数点以下印字
            w_Value = ""
            ' w_Value is cleared before each read so that the previous key's value can't be used
            ' if the call leaves it unchanged.
            FK01_GetUnyoInfoOne("DL43", "", "SUR_INJI_DEC_ZERO", w_Value, w_Msg, "", "", "")
            Try
                ' CInt of "" or non-numeric text throws and is caught, leaving the current
                ' setting. A number outside the enum is still assigned, because no range check is
                ' made.
                m_Joken.SurInjiDecZero = CInt(w_Value)
            Catch ex As Exception
                'エラーは無視
            End Try
            '重量小数点以下印字
            w_Value = ""
            FK01_GetUnyoInfoOne("DL43", "", "JUR_INJI_DEC_ZERO", w_Value, w_Msg, "", "", "")
            Try
                m_Joken.JurInjiDecZero = CInt(w_Value)
            Catch ex As Exception
                'エラーは無視
            End Try
            '単価小数点以下印字
            w_Value = ""
            FK01_GetUnyoInfoOne("DL43", "", "TANKA_INJI_DEC_ZERO", w_Value, w_Msg, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(w_Value)
            Catch ex As Exception
                'エラーは無視
            End Try
            '品番
            w_Value = ""
            FK01_GetUnyoInfoOne("DL43", "", "INJI_HIN_CD", w_Value, w_Msg, "", "", "")
            ' These two options default to on: only "0" turns them off. This is the reverse of
            ' USE_SIGN_GAZO, where only "1" turns it on.
            If w_Value = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If
            '品名２
            w_Value = ""
            FK01_GetUnyoInfoOne("DL43", "", "INJI_HIN_NM2", w_Value, w_Msg, "", "", "")
            If w_Value = "0" Then
                m_Joken.InjiHinNm2 = False
            Else
                m_Joken.InjiHinNm2 = True
            End If

        Catch ex As Exception
            'エラーは無視
        End Try

    End Sub

    ''' <summary>
    ''' Saves the same six keys as ReadUnyo_Kyoyu, using the same encoding: booleans as "1" or "0"
    ''' and enums as their integer text, so the values read back the same. The message in w_Msg is
    ''' not checked, and errors are ignored.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()

        Dim w_Msg As String = ""

        Try
            'サインのイメージを使用する
            If m_Joken.UseSignGazo = True Then
                FK01_WriteUnyoInfo("DL43", "", "USE_SIGN_GAZO", "1", w_Msg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL43", "", "USE_SIGN_GAZO", "0", w_Msg, True, True, "", "", "", "")
            End If

            '数量小数点以下印字
            FK01_WriteUnyoInfo("DL43", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, w_Msg, True, True, "", "", "", "")
            '重量小数点以下印字
            FK01_WriteUnyoInfo("DL43", "", "JUR_INJI_DEC_ZERO", CInt(m_Joken.JurInjiDecZero).ToString, w_Msg, True, True, "", "", "", "")
            '単価小数点以下印字
            FK01_WriteUnyoInfo("DL43", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, w_Msg, True, True, "", "", "", "")
            '品番
            If m_Joken.InjiHinCd = True Then
                ' "1" or "0" is written here; ReadUnyo_Kyoyu treats anything other than "0" as on,
                ' so both values read back correctly.
                FK01_WriteUnyoInfo("DL43", "", "INJI_HIN_CD", "1", w_Msg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL43", "", "INJI_HIN_CD", "0", w_Msg, True, True, "", "", "", "")
            End If
            '品名２
            If m_Joken.InjiHinNm2 = True Then
                FK01_WriteUnyoInfo("DL43", "", "INJI_HIN_NM2", "1", w_Msg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL43", "", "INJI_HIN_NM2", "0", w_Msg, True, True, "", "", "", "")
            End If

        Catch ex As Exception
            'エラーは無視
        End Try

    End Sub

End Module
