' Builds the SQL text for the staff and customer combo boxes and for the WebReport ledger search,
' converts rows into the gtypWRChoboKokai record, and reads each user's notification addresses
' from ApplicationWRUsers. MakeSqlRead_WR turns the module-level m_Joken conditions into a WHERE
' clause, with SqlText and SqlNumber guarding the values spliced into it. SetToStruct fills one
' record from a DataRow. SetToDataTable copies only published, non-deleted records into a fresh
' table, including the TOKSK_USER_MAIL fields, which in this module only GetWRKokaiMailInfo fills.
' Those columns stay empty unless that call has run on each record first. Both Get functions
' return 0 on success and -255 with a message in PO_ErrMsg otherwise.
Option Strict Off
Option Explicit On

Imports System.Text
Imports MailKit

Module DisclosureQueries
    '公開設定用DB構造体
    Structure gtypWRChoboKokai
        Dim KOKAI_KBN As FKDef.genmWRKokaiKbn   '公開区分
        Dim STATUS As FKDef.genmWRStatus        '有効・無効
        Dim T_KBN As String                     '取引区分
        Dim CHOBO_ID As String                  '帳簿ＩＤ
        Dim OYA_CHOBO_ID As String              '親帳簿ＩＤ
        Dim H_YMD As String                     '発行日
        Dim T_YMD As String                     '取引日
        Dim T_CD As String                      '取引先コード
        Dim T_NM1 As String                     '取引先名１
        Dim TOKSK_NM1 As String                 '得意先名１
        Dim TOKSK_NM2 As String                 '得意先名２
        Dim KEISYO_NM As String                 '敬称
        Dim MAIL As String                      'メールアドレス
        Dim TOKSK_MAIL_FL_NM As String          '得意先メール送信要否
        Dim PG_ID As String                     'PGID
        Dim PG_NM As String                     'PG名
        Dim DATA_NO As String                   'データ№
        Dim DEN_NO As String                    '伝票№
        Dim DW_FILE_NM As String                'ダウンロードファイル名
        Dim USER_NAME As String                 'ユーザー名
        Dim T_KIN As Decimal                    '取引金額
        Dim DL_YMD As String                    'ダウンロード日時
        Dim INPMAN As String                    '登録者（M29）

        ''' <summary>
        ''' SetToDataTable skips any record whose update instruction is Del, and Initialize starts
        ''' it at Skip.
        ''' </summary>
        Dim KousinSiji As MstDef.defKousin      '更新指示

        ''' <summary>
        ''' UserMail comes from the ledger query through SetToStruct, while the three
        ''' TOKSK_USER_MAIL fields and TOKSK_SIYO_KBN are assigned only by GetWRKokaiMailInfo.
        ''' </summary>
        Dim UserMail As String                  'ログインユーザーメール
        Dim TOKSK_USER_MAIL_1 As String
        Dim TOKSK_USER_MAIL_2 As String
        Dim TOKSK_USER_MAIL_3 As String
        ''' <summary>
        ''' Within this module only Initialize assigns it (True), and SetToDataTable writes it into
        ''' a text column.
        ''' </summary>
        Dim TOKSK_MAIL_FL As Boolean
        Dim TOKSK_SIYO_KBN As FKDef.genmWRRiyoKbn

        '構造体の初期化
        Public Sub Initialize()
            ' Every string field starts as an empty string rather than Nothing, which lets the
            ' Trim calls in SetToDataTable run on fields SetToStruct never reads. The record
            ' starts unpublished, invalid and with mail sending on.
            KOKAI_KBN = FKDef.genmWRKokaiKbn.Hikokai
            STATUS = FKDef.genmWRStatus.Muko
            T_KBN = ""
            CHOBO_ID = ""
            OYA_CHOBO_ID = ""
            H_YMD = ""
            T_YMD = ""
            T_CD = ""
            T_NM1 = ""
            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            KEISYO_NM = ""
            MAIL = ""
            TOKSK_MAIL_FL_NM = ""
            PG_ID = ""
            PG_NM = ""
            DATA_NO = ""
            DEN_NO = ""
            DW_FILE_NM = ""
            USER_NAME = ""
            T_KIN = 0
            DL_YMD = ""
            INPMAN = ""
            KousinSiji = MstDef.defKousin.Skip

            UserMail = "" 'ログインユーザーメール
            TOKSK_USER_MAIL_1 = ""
            TOKSK_USER_MAIL_2 = ""
            TOKSK_USER_MAIL_3 = ""
            TOKSK_MAIL_FL = True
            TOKSK_SIYO_KBN = FKDef.genmWRRiyoKbn.All
        End Sub
    End Structure

    '検索条件
    Structure Joken
        ''' <summary>
        ''' Search conditions read by MakeSqlRead_WR, where an empty string in any text field means
        ''' no filter on that column.
        ''' </summary>
        Dim KokaiKbn As FKDef.genmWRKokaiKbn
        Dim Status As FKDef.genmWRStatus
        Dim TorihikiKbn As String
        Dim HYmdFr As String
        Dim HYmdTo As String
        Dim TYmdFr As String
        Dim TYmdTo As String
        ''' <summary>
        ''' Amount bounds stay as text here and are converted by SqlNumber only when the query is
        ''' built.
        ''' </summary>
        Dim KinFr As String
        Dim KinTo As String
        Dim DenNoFr As String
        Dim DenNoTo As String
        Dim TokskCd As String
        Dim SirskCd As String
        Dim TNm_Like As String
        Dim FileNm_Like As String
        Dim PgNm_Like As String
        ''' <summary>
        ''' When False, MakeSqlRead_WR keeps only ledgers whose joined user has TOKSK_SIYO_KBN '1',
        ''' and True drops that filter.
        ''' </summary>
        Dim TeisiFukumu As Boolean

        '構造体の初期化
        Public Sub Initialize()
            ' The default search is for unpublished, valid ledgers. The three _Like fields must
            ' not be Nothing because MakeSqlRead_WR calls Trim on them, so this must run before
            ' the first search.
            KokaiKbn = FKDef.genmWRKokaiKbn.Hikokai
            Status = FKDef.genmWRStatus.Yuko
            TorihikiKbn = ""
            HYmdFr = ""
            HYmdTo = ""
            TYmdFr = ""
            TYmdTo = ""
            KinFr = ""
            KinTo = ""
            DenNoFr = ""
            DenNoTo = ""
            TokskCd = ""
            SirskCd = ""
            TNm_Like = ""
            FileNm_Like = ""
            PgNm_Like = ""
            TeisiFukumu = False
        End Sub
    End Structure
    ''' <summary>
    ''' Module-wide search state that MakeSqlRead_WR reads without parameters, so it has to be
    ''' filled before that call.
    ''' </summary>
    Public m_Joken As Joken

    'SQL文字列リテラル用にシングルクォートをエスケープする
    Private Function SqlText(ByVal p_Value As String) As String
        ' Doubling each single quote keeps the value inside the surrounding quoted literal, e.g.
        ' ab'c becomes ab''c. Nothing becomes an empty string.
        If p_Value Is Nothing Then Return ""
        Return p_Value.Replace("'", "''")
    End Function

    'SQL数値用に値を検証する（数値でない場合はNULL）
    Private Function SqlNumber(ByVal p_Value As String) As String
        Dim wValue As Decimal
        ' TryParse reads the current culture, but the output uses the invariant culture so the SQL
        ' always gets a period as the decimal point. Non-numeric input such as 12a yields the bare
        ' keyword NULL, so a condition like >= NULL is never true and no row passes it.
        If Decimal.TryParse(p_Value, wValue) Then
            Return wValue.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    '
    '   担当者コンボボックス用SQL
    '   日付：2017/12/23
    Public Function MakeSqlRead() As String

        ' Lists staff of the current company (FK01.gstrKaiCd) in code order.
        Dim stbSQL As New System.Text.StringBuilder With {.Length = 0}

        stbSQL.AppendLine("SELECT   ")
        stbSQL.AppendLine(" TAN_CD, ")
        stbSQL.AppendLine(" TAN_RM ")
        stbSQL.AppendLine("FROM ")
        stbSQL.AppendLine(" M29_TANTO ")
        stbSQL.AppendLine("WHERE ")
        stbSQL.AppendLine(" KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ")
        stbSQL.AppendLine("ORDER BY ")
        stbSQL.AppendLine(" TAN_CD ")

        Return stbSQL.ToString()

    End Function

    '
    '   得意先コンボボックス用SQL
    '   日付：2019/02/14
    '   v000
    Public Function MakeSqlRead_Toksk() As String

        Dim stbSQL As New System.Text.StringBuilder With {.Length = 0}

        stbSQL.AppendLine("SELECT   ")
        stbSQL.AppendLine(" TOKSK_CD, ")
        stbSQL.AppendLine(" TOKSK_NM1, ")
        stbSQL.AppendLine(" TOKSK_NM2, ")
        stbSQL.AppendLine(" KEISYO_NM, ")
        stbSQL.AppendLine(" WR_USER_NAME ")
        stbSQL.AppendLine("FROM ")
        stbSQL.AppendLine(" M32_TOKSK ")
        stbSQL.AppendLine("WHERE ")
        ' A NULL or empty WR_USER_NAME fails this test, so only customers linked to a WebReport
        ' user are listed.
        stbSQL.AppendLine(" WR_USER_NAME <> '' AND ")
        stbSQL.AppendLine(" KAISYA_CD = '" + SqlText(FK01.gstrKaiCd) + "' ")

        stbSQL.AppendLine("ORDER BY ")
        stbSQL.AppendLine(" TOKSK_CD ")

        Return stbSQL.ToString()

    End Function

    'WebReporに登録されている帳簿を検索条件で取得する
    Public Function MakeSqlRead_WR() As String
        ' The user table is joined on both user name and contract ID, so a same-named user under
        ' another contract is not matched. A ledger with no user row still appears unless the
        ' TeisiFukumu filter applies.
        Dim stbSQL As New StringBuilder

        stbSQL.Length = 0

        stbSQL.AppendLine("SELECT   ")
        stbSQL.AppendLine(" WR11.CHOBO_ID, ")
        ' A blank or space-only parent ID is replaced by the ledger's own ID, so a standalone
        ' ledger acts as its own parent, e.g. CHOBO_ID A1 with parent '  ' returns A1. A NULL
        ' parent is not blank here and stays NULL.
        stbSQL.AppendLine(" CASE WHEN LTRIM(RTRIM(WR11.OYA_CHOBO_ID)) = '' THEN WR11.CHOBO_ID ELSE WR11.OYA_CHOBO_ID END AS OYA_CHOBO_ID, ")
        stbSQL.AppendLine(" WR11.T_KBN, ")
        stbSQL.AppendLine(" WR11.USER_NAME, ")
        stbSQL.AppendLine(" WR11.DW_FILE_NM, ")
        stbSQL.AppendLine(" WR11.PG_ID, ")
        stbSQL.AppendLine(" WR11.PG_NM, ")
        stbSQL.AppendLine(" WR11.DATA_NO, ")
        stbSQL.AppendLine(" WR11.DEN_NO, ")
        stbSQL.AppendLine(" WR11.H_YMD, ")
        stbSQL.AppendLine(" WR11.H_HMS, ")
        stbSQL.AppendLine(" WR11.T_YMD, ")
        stbSQL.AppendLine(" WR11.T_KIN, ")
        stbSQL.AppendLine(" WR11.T_CD, ")
        stbSQL.AppendLine(" WR11.T_NM1, ")
        stbSQL.AppendLine(" WR11.T_NM2, ")
        stbSQL.AppendLine(" WR11.STATUS, ")
        stbSQL.AppendLine(" WR11.KOKAI_KBN, ")
        stbSQL.AppendLine(" WR11.DL_YMD, ")
        stbSQL.AppendLine(" WR11.DL_HMS, ")
        stbSQL.AppendLine(" WR11.INPMAN, ")
        ' A ledger without a matching user gets an empty UserMail. A missing or NULL TOKSK_MAIL_FL
        ' counts as 'True' and shows 〇, and any other value shows 不要.
        stbSQL.AppendLine(" ISNULL(AP.UserMail,'') AS UserMail, ")
        '2019/01/08　追加↓
        stbSQL.AppendLine(" CASE WHEN ISNULL(AP.TOKSK_MAIL_FL, 'True') = 'True' THEN '〇' ELSE '不要' END AS TOKSK_MAIL_FL_NM ")
        '2019/01/08　追加↑
        stbSQL.AppendLine("FROM ")
        stbSQL.AppendLine(" App_WR11_CHOBO AS WR11 ")
        '2019/01/08　追加↓
        stbSQL.AppendLine(" LEFT JOIN ApplicationWRUsers AS AP ON ")
        stbSQL.AppendLine(" WR11.USER_NAME = AP.UserName AND ")
        stbSQL.AppendLine(" WR11.KEIYAKU_ID = AP.KEIYAKU_ID ")
        '2019/01/08　追加↑
        stbSQL.AppendLine("WHERE ")
        ' Each optional condition ends in AND, and the contract-ID condition appended after this
        ' block has none, so the WHERE clause stays well formed for any subset of conditions,
        ' including none.
        With m_Joken
            '公開区分
            If .KokaiKbn <> FKDef.genmWRKokaiKbn.All Then
                ' Enum values are compared as quoted integer text, e.g. a member whose value is 1
                ' gives KOKAI_KBN = '1'. The All member adds no condition.
                stbSQL.AppendLine(" WR11.KOKAI_KBN = '" & CInt(.KokaiKbn) & "' AND ")
            End If
            '有効無効
            If .Status <> FKDef.genmWRStatus.All Then
                stbSQL.AppendLine(" WR11.STATUS = '" & CInt(.Status) & "' AND ")
            End If
            '取引区分
            If .TorihikiKbn <> "" Then
                stbSQL.AppendLine(" WR11.T_KBN = '" & SqlText(.TorihikiKbn) & "' AND ")
            Else
                '指定がない場合は得意先・仕入先
                stbSQL.AppendLine(" WR11.T_KBN IN ('tk', 'in') AND ")
            End If
            '帳票発行日
            If .HYmdFr <> "" Then
                ' Dates are compared as strings, so the bounds order correctly only when they
                ' share the fixed-width format stored in H_YMD.
                stbSQL.AppendLine(" WR11.H_YMD >= '" & SqlText(.HYmdFr) & "' AND ")
            End If
            If .HYmdTo <> "" Then
                stbSQL.AppendLine(" WR11.H_YMD <= '" & SqlText(.HYmdTo) & "' AND ")
            End If
            '取引年月日
            If .TYmdFr <> "" Then
                stbSQL.AppendLine(" WR11.T_YMD >= '" & SqlText(.TYmdFr) & "' AND ")
            End If
            If .TYmdTo <> "" Then
                stbSQL.AppendLine(" WR11.T_YMD <= '" & SqlText(.TYmdTo) & "' AND ")
            End If
            '取引金額
            If .KinFr <> "" Then
                ' Whenever either amount bound is set, rows whose T_KIN is not numeric are
                ' excluded.
                stbSQL.AppendLine(" ISNUMERIC(WR11.T_KIN) = 1 AND  ")
                stbSQL.AppendLine(" CAST(WR11.T_KIN AS DECIMAL) >= " & SqlNumber(.KinFr) & " AND ")
            End If
            If .KinTo <> "" Then
                stbSQL.AppendLine(" ISNUMERIC(WR11.T_KIN) = 1 AND  ")
                stbSQL.AppendLine(" CAST(WR11.T_KIN AS DECIMAL) <= " & SqlNumber(.KinTo) & " AND ")
            End If
            '伝票№
            If .DenNoFr <> "" Then
                ' Slip numbers are compared as text, so '100' sorts below '99'. The range behaves
                ' numerically only when values have equal width.
                stbSQL.AppendLine(" WR11.DEN_NO >= '" & SqlText(.DenNoFr) & "' AND ")
            End If
            If .DenNoTo <> "" Then
                stbSQL.AppendLine(" WR11.DEN_NO <= '" & SqlText(.DenNoTo) & "' AND ")
            End If
            '得意先コード
            If .TokskCd <> "" Then
                ' A customer code also forces T_KBN 'tk' and a supplier code forces 'in'. Setting
                ' both codes adds both T_KBN conditions together, so no row can match.
                stbSQL.AppendLine(" WR11.T_CD = '" & SqlText(.TokskCd) & "' AND ")
                stbSQL.AppendLine(" WR11.T_KBN = 'tk' AND ")
            End If
            '仕入先コード
            If .SirskCd <> "" Then
                stbSQL.AppendLine(" WR11.T_CD = '" & SqlText(.SirskCd) & "' AND ")
                stbSQL.AppendLine(" WR11.T_KBN = 'in' AND ")
            End If
            '取引先名
            If .TNm_Like.Trim <> "" Then
                ' The name filter matches either name line case-insensitively by applying LOWER on
                ' both sides. The text goes through Com06.Com06_ForSql before being wrapped in %
                ' wildcards.
                stbSQL.AppendLine(" (LOWER(WR11.T_NM1) LIKE LOWER (N'%" & Com06.Com06_ForSql(.TNm_Like, False) & "%') OR ")
                stbSQL.AppendLine("  LOWER(WR11.T_NM2) LIKE LOWER (N'%" & Com06.Com06_ForSql(.TNm_Like, False) & "%')) AND ")
            End If
            'ファイル名
            If .FileNm_Like.Trim <> "" Then
                stbSQL.AppendLine(" LOWER(WR11.DW_FILE_NM) LIKE LOWER (N'%" & Com06.Com06_ForSql(.FileNm_Like, False) & "%') AND ")
            End If
            'PG名
            If .PgNm_Like.Trim <> "" Then
                stbSQL.AppendLine(" LOWER(WR11.PG_NM) LIKE LOWER ('%" & Com06.Com06_ForSql(.PgNm_Like, False) & "%') AND ")
            End If

            '請求締日指定の場合
            If .TeisiFukumu = False Then
                ' AP is the outer-joined table, so this condition also drops ledgers with no
                ' matching user row, because a NULL compared with '1' is never true.
                stbSQL.AppendLine(" AP.TOKSK_SIYO_KBN = '1' AND ")
            End If
        End With

        '契約IDが一致するものだけ
        stbSQL.AppendLine("WR11.KEIYAKU_ID = '" & SqlText(FK01.gunyWR_KEIYAKU_ID) & "' ")
        ' A descending sort on T_KBN puts 'tk' ledgers before 'in', then orders by parent and
        ' ledger ID, newest IDs first.
        stbSQL.AppendLine("ORDER BY ")
        stbSQL.AppendLine("WR11.T_KBN DESC, WR11.OYA_CHOBO_ID DESC, WR11.CHOBO_ID DESC ")

        Return stbSQL.ToString
    End Function

    'DataRow⇒構造体に値をセット
    Public Sub SetToStruct(ByVal PI_DataRow As DataRow,
                           ByRef PO_Struct As gtypWRChoboKokai)
        ' Reads one row by the column names below. A DBNull in any of them makes the CType
        ' conversion throw InvalidCastException.
        Dim r As DataRow

        ' Resetting first gives every field not read from the row (MAIL, the TOKSK_USER_MAIL
        ' fields, TOKSK_MAIL_FL, KousinSiji) its Initialize default instead of a value left from a
        ' previous record passed ByRef.
        PO_Struct.Initialize()

        r = PI_DataRow

        PO_Struct.KOKAI_KBN = CType(r("KokaiKbn"), FKDef.genmWRKokaiKbn)
        PO_Struct.STATUS = CType(r("StatusFl"), FKDef.genmWRStatus)
        PO_Struct.T_KBN = CType(r("TorihikiKbn"), String).Trim
        PO_Struct.CHOBO_ID = CType(r("ChoboId"), String).Trim
        PO_Struct.OYA_CHOBO_ID = CType(r("OyaChoboId"), String).Trim
        PO_Struct.H_YMD = CType(r("HakkoYmd"), String).Trim
        ' T_YMD and DATA_NO are copied without Trim, unlike the other text fields.
        PO_Struct.T_YMD = CType(r("TorihikiYmd"), String)
        PO_Struct.T_CD = CType(r("TorihikiskCd"), String).Trim
        PO_Struct.T_NM1 = CType(r("TorihikiskNm1"), String).Trim
        PO_Struct.TOKSK_NM1 = CType(r("TokskNm1"), String).Trim
        PO_Struct.TOKSK_NM2 = CType(r("TokskNm2"), String).Trim
        PO_Struct.KEISYO_NM = CType(r("KeisyoNm"), String).Trim
        PO_Struct.UserMail = CType(r("UserMail"), String).Trim
        PO_Struct.TOKSK_MAIL_FL_NM = CType(r("TokskMailFlNm"), String).Trim

        PO_Struct.PG_ID = CType(r("PgId"), String).Trim
        PO_Struct.PG_NM = CType(r("PgNm"), String).Trim
        PO_Struct.DATA_NO = CType(r("DataNo"), String)
        PO_Struct.DEN_NO = CType(r("DenNo"), String).Trim
        PO_Struct.DW_FILE_NM = CType(r("DwFileNm"), String).Trim
        PO_Struct.USER_NAME = CType(r("UserName"), String).Trim
        ' Under Option Strict Off this conversion accepts a numeric column or numeric text.
        PO_Struct.T_KIN = CType(r("Kin"), Decimal)
        PO_Struct.DL_YMD = CType(r("DwloadYmd"), String).Trim
        PO_Struct.INPMAN = CType(r("INPMAN"), String).Trim
    End Sub

    ''' <summary>
    ''' Replaces whatever PO_dt referred to with a new table. Columns added by name only are String
    ''' columns, so the Boolean TOKSK_MAIL_FL is stored as "True" or "False".
    ''' </summary>
    Public Sub SetToDataTable(ByVal PI_list As List(Of gtypWRChoboKokai),
                              ByRef PO_dt As DataTable)
        Dim fobjRow As DataRow

        PO_dt = New DataTable
        With PO_dt
            .Columns.Add("USER_NAME")
            .Columns.Add("UserMail")
            .Columns.Add("TOKSK_USER_MAIL_1")
            .Columns.Add("TOKSK_USER_MAIL_2")
            .Columns.Add("TOKSK_USER_MAIL_3")
            .Columns.Add("TOKSK_MAIL_FL")
            .Columns.Add("CHOBO_ID")
            .Columns.Add("OYA_CHOBO_ID")
            .Columns.Add("PG_NM")
            .Columns.Add("H_YMD")
            .Columns.Add("DW_FILE_NM")
            .Columns.Add("TOKSK_NM1")
            .Columns.Add("TOKSK_NM2")
            .Columns.Add("KEISYO_NM")
        End With

        ' Only records not marked Del and whose KOKAI_KBN is Kokai become rows. For example, of a
        ' Del record, an unpublished one and a published one, only the last is added, and an empty
        ' list yields a table with columns but no rows.
        For i As Integer = 0 To PI_list.Count - 1
            If PI_list.Item(i).KousinSiji <> MstDef.defKousin.Del Then
                If PI_list.Item(i).KOKAI_KBN = FKDef.genmWRKokaiKbn.Kokai Then
                Else
                    Continue For
                End If
            Else
                Continue For
            End If

            fobjRow = Nothing
            fobjRow = PO_dt.NewRow
            With fobjRow
                ' Trim throws on Nothing, so every string field copied here must hold a value, as
                ' Initialize ensures.
                .Item("USER_NAME") = PI_list.Item(i).USER_NAME.Trim
                .Item("UserMail") = PI_list.Item(i).UserMail.Trim
                .Item("TOKSK_USER_MAIL_1") = PI_list.Item(i).TOKSK_USER_MAIL_1.Trim
                .Item("TOKSK_USER_MAIL_2") = PI_list.Item(i).TOKSK_USER_MAIL_2.Trim
                .Item("TOKSK_USER_MAIL_3") = PI_list.Item(i).TOKSK_USER_MAIL_3.Trim
                .Item("TOKSK_MAIL_FL") = PI_list.Item(i).TOKSK_MAIL_FL
                .Item("CHOBO_ID") = PI_list.Item(i).CHOBO_ID.Trim
                .Item("OYA_CHOBO_ID") = PI_list.Item(i).OYA_CHOBO_ID.Trim
                .Item("PG_NM") = PI_list.Item(i).PG_NM.Trim
                .Item("H_YMD") = PI_list.Item(i).H_YMD.Trim
                .Item("DW_FILE_NM") = PI_list.Item(i).DW_FILE_NM.Trim
                .Item("TOKSK_NM1") = PI_list.Item(i).TOKSK_NM1.Trim
                .Item("TOKSK_NM2") = PI_list.Item(i).TOKSK_NM2.Trim
                .Item("KEISYO_NM") = PI_list.Item(i).KEISYO_NM.Trim
            End With
            PO_dt.Rows.Add(fobjRow)
        Next
    End Sub

    '更新対象の帳簿毎に作成者を取得する
    Public Function GetWRKokaiMailInfo(ByRef PO_KosinRow As gtypWRChoboKokai,
                                       ByRef PO_ErrMsg As String) As Integer
        Dim _StbSql As New StringBuilder
        Dim _fobjDS As DataSet = Nothing

        ' -255 stays the result on every failure path, including the exception path, and only a
        ' read that returns at least one row reaches 0.
        GetWRKokaiMailInfo = -255

        Try
            _StbSql.Length = 0
            _StbSql.AppendLine("SELECT   ")
            _StbSql.AppendLine(" Id, ")
            _StbSql.AppendLine(" TOKSK_USER_MAIL_1, ")
            _StbSql.AppendLine(" TOKSK_USER_MAIL_2, ")
            _StbSql.AppendLine(" TOKSK_USER_MAIL_3, ")
            _StbSql.AppendLine(" TOKSK_SIYO_KBN ")
            _StbSql.AppendLine("FROM ")
            _StbSql.AppendLine(" ApplicationWRUsers ")
            _StbSql.AppendLine("WHERE ")
            ' Looks up the record's USER_NAME within the current contract, and only the first
            ' returned row is used.
            _StbSql.AppendLine(" UserName = '" & SqlText(PO_KosinRow.USER_NAME) & "' AND ")
            _StbSql.AppendLine(" KEIYAKU_ID = '" & SqlText(FK01.gunyWR_KEIYAKU_ID) & "' ")

            If _fobjDS IsNot Nothing Then
                _fobjDS.Dispose()
                _fobjDS = Nothing
            End If
            _fobjDS = New DataSet
            ' A negative ExecuteAdapter result counts as a read failure, and the rows are read
            ' from Tables(0) of the DataSet.
            If MDL_FK30_WebReport.gcnnWReport.ExecuteAdapter(_StbSql.ToString, _fobjDS, "") < 0 Then
                PO_ErrMsg = "WebReportユーザマスタ（ApplicationWRUsers）の読み込みに失敗しました。全件登録を中止します。"
                Exit Function
            End If
            ' When no user row is found, the record's mail fields keep their earlier values
            ' because the function exits before assigning them.
            If _fobjDS.Tables(0).Rows.Count <= 0 Then
                PO_ErrMsg = "WebReportユーザマスタ（ApplicationWRUsers）に契約者が登録されていません。システム管理者に連絡してください。"
                Exit Function
            End If

            PO_KosinRow.TOKSK_USER_MAIL_1 = _fobjDS.Tables(0).Rows(0).Item("TOKSK_USER_MAIL_1").ToString.Trim
            PO_KosinRow.TOKSK_USER_MAIL_2 = _fobjDS.Tables(0).Rows(0).Item("TOKSK_USER_MAIL_2").ToString.Trim
            PO_KosinRow.TOKSK_USER_MAIL_3 = _fobjDS.Tables(0).Rows(0).Item("TOKSK_USER_MAIL_3").ToString.Trim
            ' The stored usage class converts straight to the enum. A DBNull here throws, is
            ' caught below, and leaves the result at -255.
            PO_KosinRow.TOKSK_SIYO_KBN = CType(_fobjDS.Tables(0).Rows(0).Item("TOKSK_SIYO_KBN"), FKDef.genmWRRiyoKbn)

            GetWRKokaiMailInfo = 0
        Catch ex As Exception
            'エラー出力
            Dim stbuf As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' module's type name and the method name.
            Dim sf As System.Diagnostics.StackFrame = stbuf.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
            GoTo EndPath
        End Try

EndPath:
    End Function

    'ログインユーザー情報を取得する
    Public Function GetWRUserMailInfo(ByRef PI_UserName As String,
                                      ByRef PO_Mail1 As String,
                                      ByRef PO_Mail2 As String,
                                      ByRef PO_Mail3 As String,
                                      ByRef PO_SiyoKbn As FKDef.genmWRRiyoKbn,
                                      ByRef PO_ErrMsg As String) As Integer
        Dim _StbSql As New StringBuilder
        Dim _fobjDS As DataSet = Nothing

        ' Performs the same lookup as GetWRKokaiMailInfo but returns its results through separate
        ' ByRef outputs, which keep their prior values on any failure.
        GetWRUserMailInfo = -255

        Try
            _StbSql.Length = 0
            _StbSql.AppendLine("SELECT   ")
            _StbSql.AppendLine(" Id, ")
            _StbSql.AppendLine(" TOKSK_USER_MAIL_1, ")
            _StbSql.AppendLine(" TOKSK_USER_MAIL_2, ")
            _StbSql.AppendLine(" TOKSK_USER_MAIL_3, ")
            _StbSql.AppendLine(" TOKSK_SIYO_KBN ")
            _StbSql.AppendLine("FROM ")
            _StbSql.AppendLine(" ApplicationWRUsers ")
            _StbSql.AppendLine("WHERE ")
            ' Only role '0' is accepted, so a matching name with another role is reported as not
            ' registered.
            _StbSql.AppendLine(" UserRole = '0' AND ")
            _StbSql.AppendLine(" UserName = '" & SqlText(PI_UserName) & "' AND ")
            _StbSql.AppendLine(" KEIYAKU_ID = '" & SqlText(FK01.gunyWR_KEIYAKU_ID) & "' ")

            If _fobjDS IsNot Nothing Then
                _fobjDS.Dispose()
                _fobjDS = Nothing
            End If
            _fobjDS = New DataSet
            If MDL_FK30_WebReport.gcnnWReport.ExecuteAdapter(_StbSql.ToString, _fobjDS, "") < 0 Then
                PO_ErrMsg = "WebReportユーザマスタ（ApplicationWRUsers）の読み込みに失敗しました。全件登録を中止します。"
                Exit Function
            End If
            If _fobjDS.Tables(0).Rows.Count <= 0 Then
                PO_ErrMsg = "WebReportユーザマスタ（ApplicationWRUsers）に契約者が登録されていません。システム管理者に連絡してください。"
                Exit Function
            End If

            PO_Mail1 = _fobjDS.Tables(0).Rows(0).Item("TOKSK_USER_MAIL_1").ToString.Trim
            PO_Mail2 = _fobjDS.Tables(0).Rows(0).Item("TOKSK_USER_MAIL_2").ToString.Trim
            PO_Mail3 = _fobjDS.Tables(0).Rows(0).Item("TOKSK_USER_MAIL_3").ToString.Trim
            PO_SiyoKbn = CType(_fobjDS.Tables(0).Rows(0).Item("TOKSK_SIYO_KBN"), FKDef.genmWRRiyoKbn)

            GetWRUserMailInfo = 0
        Catch ex As Exception
            'エラー出力
            Dim stbuf As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = stbuf.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
            GoTo EndPath
        End Try

EndPath:
    End Function

End Module
