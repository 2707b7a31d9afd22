' Loads purchase-order slips (D21_HTU_HD headers with their D22_HTU_BD lines, joined master names
' and D23_HTU_NYUUKA receipt totals) into gtypHtuHd and gtypHtuBd structures, and writes them back
' as inserts, updates or deletes. Reads go through MakeSqlRead, which builds one SELECT from the
' search conditions in m_Joken; SetToStructHd and SetToStructBd then turn each result row into
' structures. Writes are driven by each structure's KousinSiji: WriteFromList, InsertOneDenpyo,
' UpdateOneDenpyo and DeleteOneDenpyo lock the header by its CNTER counter, call the table-level
' helpers in a fixed order, and add log rows when gunyRIREKI_KBN is Yes. All SQL and transactions
' run through the Com01 object given to the constructor.
Imports System.Text

''' <summary>
''' Public methods report through an integer status plus PO_ErrMsg instead of throwing: C_NORMAL on
''' success, 15 for no data on reads, -100 when a stored counter no longer matches, -150 when a
''' locked row is missing, and -255 (the starting value of every WW_Ret) for any other failure. Each
''' method catches its own exceptions and turns them into a message naming the class and the method;
''' only the constructor throws.
''' </summary>
Public Class CLS_D21_Htu
    '=================================================================================
    '   クラス名    :CLS_D21_Htu
    '   概    要    :単価一括変更	入出力処理
    '   備    考    :
    '=================================================================================

#Region " メンバー定数 "
    ''' <summary>
    ''' Placed in validation messages together with each method's THIS_METHOD_NAME, so a message
    ''' shows which class and method rejected the data.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_D21_Htu"
#End Region

#Region " 変数定義 "
    ''' <summary>
    ''' Every query, statement, BeginTrans, Commit and RollBack in this class goes through this
    ''' object, so all reads and writes share whatever connection and transaction it holds.
    ''' </summary>
    Private m_Com01 As Com01

    ''' <summary>
    ''' Public so callers can set search conditions before GetDenpyoLst; MakeSqlRead reads it on
    ''' every call, and GetOneDenpyo overwrites it.
    ''' </summary>
    Public m_Joken As gtypSearch
#End Region


#Region " 初期処理 "
    ''' <summary>
    ''' 新規作成処理
    ''' </summary>
    ''' <param name="PI_Com01">共通クラス(必須))</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef PI_Com01 As Com01)
        '--------------
        '   変数初期化
        '--------------
        If PI_Com01 Is Nothing Then
            ' The only place in this class that throws; every other method reports through its
            ' return value.
            Throw New Exception("CLS_D21_Htu初期化エラー  PI_Com01がNothingです")
        Else
            m_Com01 = PI_Com01
        End If

        ' Puts every search condition into its "not set" state, so a read before the caller sets
        ' anything has only the company-code filter.
        m_Joken.Initialize()
    End Sub
#End Region

#Region "読込関連処理"

    ''' <summary>
    ''' 単価一括変更　　
    ''' </summary>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_Struct">単価一括変更 データ構造体P</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">[OPT]TRUE=ヘッダのみ取得(省略可）</param>
    ''' <returns>0=正常　15=該当データなし　</returns>
    ''' <remarks></remarks>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, ByRef PO_Struct As CLS_D21_Htu.gtypHtuHd,
                             ByRef PO_ErrMsg As String, Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "GetOneDenpyo"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Reads one slip by data number into PO_Struct: narrows m_Joken to that number, builds the
        ' SELECT with MakeSqlRead, fills the header from the first row and, unless PI_GetHdOnly,
        ' adds one line per row. Returns C_NORMAL on success, 15 when the query reports no rows,
        ' and leaves -255 with PO_ErrMsg set on a read failure or exception.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim WW_Sql As String
        Dim WW_DS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' Resets every condition the caller may have put into m_Joken, so earlier filters and
            ' a custom OrderBy are lost; a later GetDenpyoLst call sees only this data-number
            ' range until the caller sets m_Joken again. With PI_DataNo = 0 both bounds stay 0,
            ' MakeSqlRead adds no HDATA_NO filter, and the query covers every slip of the company.
            With Me.m_Joken
                .Initialize()
                .HDataNo_Fr = PI_DataNo
                .HDataNo_To = PI_DataNo
            End With

            '------------------
            '   SQL作成
            '------------------
            WW_Sql = Me.MakeSqlRead(PI_GetHdOnly)

            '-----------------------------
            '   SQL実行
            '-----------------------------
            WW_DS = New DataSet
            ' The result code alone decides the path: Ok goes on to map rows, Inv is read as no
            ' matching rows, and anything else is a read failure.
            WW_Com01Err = Me.m_Com01.ExecuteAdapter(WW_Sql, WW_DS, "")
            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                Case Com01Def.Com01Err.Inv
                    '該当無し
                    WW_Ret = 15
                    ' 15 is the read methods' "no data" code; PO_Struct is left as the caller
                    ' passed it.
                    Exit Try
                Case Else
                    '読取時エラー
                    PO_ErrMsg = "発注データの読み込みに失敗しました。"
                    ' WW_Ret keeps its -255 start value, which is how callers tell a read failure
                    ' from no data.
                    Exit Try
            End Select

            ' Only the first table of the DataSet is used, and Rows(0) is read without a count
            ' check, so this path relies on Ok arriving with at least one row.
            With WW_DS.Tables(0)

                ' When lines are joined every row repeats the same header columns, so the first
                ' row alone fills the header; SetToStructHd also resets PO_Struct, giving it an
                ' empty Bd list before lines are added.
                Call SetToStructHd(.Rows(0), PO_Struct)

                ' With PI_GetHdOnly the query has no line columns at all, so SetToStructBd, which
                ' reads them by name, must not run.
                If PI_GetHdOnly = False Then

                    ' One joined row per line, ordered by LINE_NO by default. A header without
                    ' lines yields one row whose HMEI_SEQ is NULL, which SetToStructBd skips, so
                    ' Bd stays empty. With PI_DataNo = 0 the lines of every matched slip land in
                    ' this one structure.
                    For i As Integer = 0 To .Rows.Count - 1
                        Call SetToStructBd(.Rows(i), PO_Struct)
                    Next
                End If
            End With

            WW_Ret = C_NORMAL
        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message ends with the class name and
            ' this method's name after the exception text; WW_Ret stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the status already decided
            ' above.
            Try
                If (WW_DS Is Nothing) = False Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return WW_Ret
    End Function

    ''' <summary>
    ''' 単価一括変更　データ一覧取得
    ''' </summary>
    ''' <param name="PO_DataList">単価一括変更　データリスト（PO)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_GetHdOnly">TRUE=ヘッダのみ取得(省略可）省略すると得るのはヘッダ情報含めた全て</param>
    ''' <returns>0=正常</returns>
    ''' <remarks></remarks>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of CLS_D21_Htu.gtypHtuHd),
                             ByRef PO_ErrMsg As String,
                             Optional ByVal PI_GetHdOnly As Boolean = False) As Integer
        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "GetDenpyoLst"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Reads every slip matching the conditions already in m_Joken (set by the caller; this
        ' method does not reset them) and returns one gtypHtuHd per HDATA_NO in PO_DataList. Rows
        ' are grouped by watching HDATA_NO change from one row to the next, so all rows of one
        ' slip must be adjacent, which the default ORDER BY HH.HDATA_NO gives; a custom OrderBy
        ' that interleaves slips splits a slip into several list entries.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim WW_Sql As String
        Dim WW_DS As DataSet = Nothing
        '   読込単価一括変更データ（一時）
        Dim WW_HtuData As CLS_D21_Htu.gtypHtuHd

        Try
            PO_ErrMsg = ""

            ' The list is the caller's object passed ByRef; a Nothing list is rejected with -255
            ' rather than created here.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "発注データを設定するリストがNothingです"
                Exit Try
            Else
                ' Clearing first means a call that ends in no data or an error hands back an empty
                ' list rather than stale entries.
                PO_DataList.Clear()
            End If

            '------------------
            '   SQL作成
            '------------------
            WW_Sql = Me.MakeSqlRead(PI_GetHdOnly)

            '-----------------------------
            '   SQL実行
            '-----------------------------
            WW_DS = New DataSet
            WW_Com01Err = Me.m_Com01.ExecuteAdapter(WW_Sql, WW_DS, "")
            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                Case Com01Def.Com01Err.Inv
                    '該当無し
                    WW_Ret = 15
                    ' On no data the list stays empty and 15 is returned.
                    Exit Try
                Case Else
                    '読取時エラー
                    PO_ErrMsg = "発注データの読み込みに失敗しました。"
                    Exit Try
            End Select

            With WW_DS.Tables(0)
                ' Seeds the working structure from the first row so the first comparison in the
                ' loop matches and no empty slip is added before the first real one.
                Call SetToStructHd(.Rows(0), WW_HtuData)
                For i As Integer = 0 To .Rows.Count - 1

                    ' A change of HDATA_NO marks the end of the previous slip. Example with rows
                    ' for slips 5, 5, 7: row 0 seeds slip 5, row 1 matches, row 2 has 7, so slip 5
                    ' with its two lines is added and the structure is refilled from row 2.
                    If CInt(.Rows(i)("HDATA_NO")) <> WW_HtuData.HDATA_NO Then
                        ' Add stores a copy of the structure, a value type, but that copy shares
                        ' the Bd list object; this only works because SetToStructHd on the next
                        ' statement calls Initialize, which gives the working structure a
                        ' brand-new List instead of clearing the shared one.
                        PO_DataList.Add(WW_HtuData)
                        Call SetToStructHd(.Rows(i), WW_HtuData)
                    End If

                    ' The current row's line is added after any header switch, so the first row of
                    ' a new slip lands in that slip and not in the one just stored.
                    If PI_GetHdOnly = False Then
                        Call SetToStructBd(.Rows(i), WW_HtuData)
                    End If
                Next
                ' The last slip never sees an HDATA_NO change, so it is added after the loop; the
                ' list therefore holds at least one entry whenever the query returned rows.
                PO_DataList.Add(WW_HtuData)

            End With

            ' Reached only after every row was mapped; any conversion error in the mappers goes to
            ' the Catch and leaves -255.
            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        Finally
            Try
                If (WW_DS Is Nothing) = False Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return WW_Ret
    End Function

    ''' <summary>
    ''' SELECT（共通）
    ''' </summary>
    ''' <param name="PI_GetHdOnly">TRUE=ヘッダのみ取得(省略可）省略するとヘッダ明細両方</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        ' Builds the one SELECT both readers use. The conditions are built first as a separate
        ' text fragment because it is placed twice: in the outer WHERE and inside the
        ' receipt-total subquery, so the totals cover exactly the slips being read. With
        ' PI_GetHdOnly the line columns, line joins and subquery are left out and the result has
        ' one row per header; otherwise it has one row per line, or one row with NULL line columns
        ' for a header without lines.
        Dim WW_SqlJoken As String

        '------------------
        '   JOKEN
        '------------------
        Dim SB_W As New StringBuilder

        ' SB_W is used for the condition fragment and then again for the statement, so it is
        ' emptied before each use.
        SB_W.Length = 0
        ' Each condition is added only when its field differs from the "not set" value from
        ' gtypSearch.Initialize: 0 for numbers, "" for strings, -1 for HtuState and ImportFl. A
        ' data number of 0 or a state of -1 therefore cannot be searched for.
        With Me.m_Joken

            '発注データNo
            If .HDataNo_Fr <> 0 Then
                ' Every fragment ends with AND so that fragments can be left out in any
                ' combination; the company-code condition at the end closes the chain. Example:
                ' HDataNo_Fr = HDataNo_To = 120 gives "HH.HDATA_NO >= 120 AND HH.HDATA_NO <= 120
                ' AND HH.KAISYA_CD = '...'".
                SB_W.AppendLine(" HH.HDATA_NO >= " & CStr(.HDataNo_Fr) & " AND ")
            End If
            If .HDataNo_To <> 0 Then
                SB_W.AppendLine(" HH.HDATA_NO <= " & CStr(.HDataNo_To) & " AND ")
            End If

            '発注伝票番号
            If .HtuNo_Fr <> "" Then
                ' Slip numbers are trimmed and left-padded with spaces to nine characters, the
                ' same form the insert and update helpers store, so the string comparison lines up
                ' with numeric order for digit-only values: "123" becomes "      123" and sorts
                ' below "     1000".
                SB_W.AppendLine(" HH.HTU_NO >= '" & Com06.Com06_ForSql(.HtuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .HtuNo_To <> "" Then
                SB_W.AppendLine(" HH.HTU_NO <= '" & Com06.Com06_ForSql(.HtuNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            '受注データNo
            If .JDataNo_Fr <> 0 Then
                SB_W.AppendLine(" HH.JDATA_NO >= " & CStr(.JDataNo_Fr) & " AND ")
            End If
            If .JDataNo_To <> 0 Then
                ' Slips without an order link carry JDATA_NO 0, which satisfies any upper bound;
                ' this extra condition keeps them out as soon as an upper bound is given. With a
                ' positive lower bound they already fail the ">=" test.
                SB_W.AppendLine(" HH.JDATA_NO <> 0 AND ")
                SB_W.AppendLine(" HH.JDATA_NO <= " & CStr(.JDataNo_To) & " AND ")
            End If

            '受注伝票番号
            If .JyuNo_Fr <> "" Then
                SB_W.AppendLine(" HH.JYU_NO >= '" & Com06.Com06_ForSql(.JyuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
            End If
            If .JyuNo_To <> "" Then
                ' Same rule for order slip numbers: blank JYU_NO values, which compare below any
                ' padded number, are excluded once an upper bound is set.
                SB_W.AppendLine(" LTRIM(HH.JYU_NO) <> '' AND ")
                SB_W.AppendLine(" HH.JYU_NO <= '" & Com06.Com06_ForSql(.JyuNo_To.Trim.PadLeft(9), False) & "' AND ")
            End If

            '発注状態
            If .HtuState <> -1 Then
                ' Compared with HH.HTU_STATE; the sentinel is -1 rather than 0, so state 0 is a
                ' real filter value.
                SB_W.AppendLine(" HH.HTU_STATE = " & CStr(.HtuState) & " AND ")
            End If

            '仕入先分類
            If .SihskCd <> "" Then
                ' Uses the SR alias of the supplier master join; both the outer query and the
                ' receipt subquery join M42_SIRSK as SR, which is what lets the shared fragment
                ' run in both places.
                SB_W.AppendLine(" SR.SIHSK_CD = '" & Com06.Com06_ForSql(.SihskCd, False) & "' AND ")
            End If

            '仕入先
            If .SirskCd <> "" Then
                SB_W.AppendLine(" HH.SIRSK_CD = '" & Com06.Com06_ForSql(.SirskCd, False) & "' AND ")
            End If

            '担当者
            If .TanCd <> "" Then
                SB_W.AppendLine(" HH.TAN_CD = '" & Com06.Com06_ForSql(.TanCd, False) & "' AND ")
            End If

            '伝票日付
            If .DenYmd_Fr <> "" Then
                ' Dates are compared as strings, so the bounds must be written in the same format
                ' as the stored DEN_YMD values for the range to work.
                SB_W.AppendLine(" HH.DEN_YMD >= '" & Com06.Com06_ForSql(.DenYmd_Fr, False) & "' AND ")
            End If
            If .DenYmd_To <> "" Then
                SB_W.AppendLine(" HH.DEN_YMD <= '" & Com06.Com06_ForSql(.DenYmd_To, False) & "' AND ")
            End If

            'インポートフラグ
            If .ImportFl <> -1 Then
                ' ImportFl uses -1 for "no filter", so 0 is a real filter value here, unlike the
                ' data-number fields.
                SB_W.AppendLine(" HH.IMPORT_FL = " & CStr(.ImportFl) & " AND ")
            End If

            '登録日時
            If .Trk_Ymd_Fr <> "" Then
                SB_W.AppendLine(" HH.TRK_YMD >= '" & Com06.Com06_ForSql(.Trk_Ymd_Fr, False) & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                SB_W.AppendLine(" HH.TRK_YMD <= '" & Com06.Com06_ForSql(.Trk_Ymd_To, False) & "' AND ")
            End If

            '登録者
            If .Inpman <> "" Then
                SB_W.AppendLine(" HH.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND ")
            End If

            ' Always present and never followed by AND, so the fragment is valid even when no
            ' other condition was set; gstrKaiCd limits every read to the current company.
            SB_W.AppendLine(" HH.KAISYA_CD = '" & gstrKaiCd & "' ")

        End With
        ' Kept as text so it can be appended both inside the subquery and to the outer WHERE.
        WW_SqlJoken = SB_W.ToString
        '------------------
        '   SQL文作成
        '------------------
        SB_W.Length = 0
        ' Header columns come first and are read by SetToStructHd under exactly these names;
        ' renaming or dropping a column here means changing that method too.
        SB_W.AppendLine("SELECT ")

        '   単価一括変更　ヘッダ－
        SB_W.AppendLine(" HH.KAISYA_CD, ")
        SB_W.AppendLine(" HH.HDATA_NO, ")
        SB_W.AppendLine(" HH.HTU_NO, ")
        SB_W.AppendLine(" HH.JDATA_NO, ")
        SB_W.AppendLine(" HH.JYU_NO, ")
        SB_W.AppendLine(" HH.SETL_YMD, ")
        SB_W.AppendLine(" HH.DEN_YMD, ")
        SB_W.AppendLine(" HH.NOUKI_YMD, ")
        SB_W.AppendLine(" HH.TIKU_CD, ")
        SB_W.AppendLine(" HH.SIRSK_CD, ")
        SB_W.AppendLine(" HH.SIRSK_NM1, ")
        SB_W.AppendLine(" HH.SIRSK_NM2, ")
        SB_W.AppendLine(" HH.GOTANTOU, ")
        SB_W.AppendLine(" HH.GENKAKE_FL, ")
        SB_W.AppendLine(" HH.TAX_PROC_FL, ")
        SB_W.AppendLine(" HH.TAN_CD, ")
        SB_W.AppendLine(" HH.BUKA_CD, ")
        SB_W.AppendLine(" HH.JIGYOU_CD, ")
        SB_W.AppendLine(" HH.KENMEI, ")
        SB_W.AppendLine(" HH.CHOKUSO_CD, ")
        SB_W.AppendLine(" HH.CHOKUSO_NM1, ")
        SB_W.AppendLine(" HH.CHOKUSO_NM2, ")
        SB_W.AppendLine(" HH.POST_NO, ")
        SB_W.AppendLine(" HH.ADR1, ")
        SB_W.AppendLine(" HH.ADR2, ")
        SB_W.AppendLine(" HH.ADR3, ")
        SB_W.AppendLine(" HH.ADR4, ")
        SB_W.AppendLine(" HH.TELNO, ")
        SB_W.AppendLine(" HH.FAXNO, ")
        SB_W.AppendLine(" HH.TEKI_CD, ")
        SB_W.AppendLine(" HH.TEKI_NM1, ")
        SB_W.AppendLine(" HH.TEKI_NM2, ")
        SB_W.AppendLine(" HH.TUKA_CD, ")
        SB_W.AppendLine(" HH.RATE, ")
        SB_W.AppendLine(" HH.SHIP_VIA, ")
        SB_W.AppendLine(" HH.MEMO, ")
        SB_W.AppendLine(" HH.FILE_PATH, ")
        SB_W.AppendLine(" HH.DENHA_FL, ")
        SB_W.AppendLine(" HH.DENHA_GAI_FL, ")
        SB_W.AppendLine(" HH.IMPORT_FL, ")
        SB_W.AppendLine(" HH.TRK_YMD, ")
        SB_W.AppendLine(" HH.MNT_YMD, ")
        SB_W.AppendLine(" HH.CHG_YMD, ")
        SB_W.AppendLine(" HH.INPMAN, ")
        SB_W.AppendLine(" HH.CNTER, ")

        '   単価一括変更　ボディ
        If PI_GetHdOnly = False Then
            ' Line columns whose names collide with header columns (JDATA_NO, JYU_NO, NOUKI_YMD,
            ' TRK_YMD, MNT_YMD, CHG_YMD, INPMAN, CNTER) get a Bd_ prefix further down, and
            ' SetToStructBd reads them by those aliases.
            SB_W.AppendLine(" HB.HMEI_SEQ, ")
            SB_W.AppendLine(" HB.LINE_NO, ")
            SB_W.AppendLine(" HB.DENKU_CD, ")
            SB_W.AppendLine(" HB.JDATA_NO AS Bd_JDATA_NO, ")
            SB_W.AppendLine(" HB.JYU_NO AS Bd_JYU_NO, ")
            SB_W.AppendLine(" HB.JMEI_SEQ, ")
            SB_W.AppendLine(" HB.NYUUKA_FL, ")
            SB_W.AppendLine(" HB.SOUKO_CD, ")
            SB_W.AppendLine(" HB.HIN_CD, ")
            SB_W.AppendLine(" HB.HIN_NM1, ")
            SB_W.AppendLine(" HB.KIKAKU, ")
            SB_W.AppendLine(" HB.HIN_SYU_CD, ")
            SB_W.AppendLine(" HB.KAZEI_CD, ")
            SB_W.AppendLine(" HB.ZEIRIT, ")
            SB_W.AppendLine(" HB.G_TANKA_FL, ")
            SB_W.AppendLine(" HB.IRI_SUR, ")
            SB_W.AppendLine(" HB.CASE_SUR, ")
            SB_W.AppendLine(" HB.TANI_JUR, ")
            SB_W.AppendLine(" HB.SUR, ")
            SB_W.AppendLine(" HB.TANI_NM, ")
            SB_W.AppendLine(" HB.JUR, ")
            SB_W.AppendLine(" HB.TANKA, ")
            SB_W.AppendLine(" HB.KIN, ")
            SB_W.AppendLine(" HB.ZEIOFF, ")
            SB_W.AppendLine(" HB.ZEI, ")
            SB_W.AppendLine(" HB.IKKATUZEI, ")
            SB_W.AppendLine(" HB.NOUKI_YMD AS Bd_NOUKI_YMD, ")
            SB_W.AppendLine(" HB.GAI_TANKA, ")
            SB_W.AppendLine(" HB.GAI_KIN, ")
            SB_W.AppendLine(" HB.BIKOU, ")
            SB_W.AppendLine(" HB.BIKOU2, ")
            SB_W.AppendLine(" HB.CHECK_MK, ")
            SB_W.AppendLine(" HB.TRK_YMD AS Bd_TRK_YMD, ")
            SB_W.AppendLine(" HB.MNT_YMD AS Bd_MNT_YMD, ")
            SB_W.AppendLine(" HB.CHG_YMD AS Bd_CHG_YMD, ")
            SB_W.AppendLine(" HB.INPMAN AS Bd_INPMAN, ")
            SB_W.AppendLine(" HB.CNTER AS Bd_CNTER, ")

            'ボディー－マスタ等参照設定値
            SB_W.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            ' Master lookups are LEFT JOINed and wrapped in ISNULL, so a line whose code has no
            ' master row still maps, with an empty name or a zero, instead of a DBNull that the
            ' CStr and CInt conversions would reject.
            SB_W.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            SB_W.AppendLine(" ISNULL(SK.JIGYOU_CD, '') AS Sou_JIGYOU_CD, ")
            SB_W.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            SB_W.AppendLine(" ISNULL(HS.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ")
            SB_W.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")

            '発注入荷履歴の集計値等
            SB_W.AppendLine(" ISNULL(D23_G.NyuukaCnt, 0) AS NyuukaCnt, ")
            ' These totals come from the D23_G subquery; ISNULL turns a line with no aggregate row
            ' into zeros.
            SB_W.AppendLine(" ISNULL(D23_G.NyuukaSur, 0) AS NyuukaSur, ")
            SB_W.AppendLine(" ISNULL(D23_G.NyuukaJur, 0) AS NyuukaJur, ")
            SB_W.AppendLine(" ISNULL(D23_G.NyuukaKin, 0) AS NyuukaKin, ")

            '商品マスタ情報
            SB_W.AppendLine(" ISNULL(HN.LOT_FL, 0) AS Hin_LOT_FL, ")
            SB_W.AppendLine(" ISNULL(HN.SYOKEIHI_FL, 0) AS Hin_SYOKEIHI_FL, ")
            SB_W.AppendLine(" ISNULL(HN.JUR_TANI_NM, '') AS Hin_JUR_TANI_NM, ")
            SB_W.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            SB_W.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            SB_W.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            SB_W.AppendLine(" ISNULL(HN.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")

            '在庫要否
            SB_W.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & FKDef.genmZaikoYouhi.NotNeed & ") AS Hin_ZAIKO_YOUHI, ")

            '   受注との紐付確認用
            SB_W.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
        End If

        '   受注日付情報
        SB_W.AppendLine(" ISNULL(JH.CNTER, -1) AS CNTER_Jyu, ")

        '   地区事業所マスタ
        SB_W.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")

        '   仕入先マスタ
        SB_W.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
        ' When the supplier is missing from the master, both rounding flags default to the Down
        ' members of their enums, the same defaults gtypHtuHd.Initialize uses.
        SB_W.AppendLine(" ISNULL(SR.KNG_HSU_FL, " & FKDef.genmKngHsuFl.Down & ") AS KNG_HSU_FL, ")
        SB_W.AppendLine(" ISNULL(SR.TAX_HSU_FL, " & FKDef.genmTaxHsuFl.Down & ") AS TAX_HSU_FL, ")
        ' -1 marks "no supplier row", the same value the structure uses for an unknown counter.
        SB_W.AppendLine(" ISNULL(SR.CNTER, -1) AS CNTER_Sir, ")

        '   担当者
        SB_W.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")

        '   事業所マスタ
        SB_W.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")

        '   登録者名称用
        SB_W.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")

        SB_W.AppendLine("FROM ")
        ' The header table drives the query, so every header matching the conditions appears even
        ' when none of the joins find a row.
        SB_W.AppendLine(" D21_HTU_HD AS HH ")

        ' The linked order header is joined only for its CNTER, selected above as CNTER_Jyu; a
        ' slip with JDATA_NO 0 or a vanished order gives -1, which Lock_D06_JYU_HD treats as "skip
        ' the counter check".
        SB_W.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON ")
        SB_W.AppendLine("   JH.JDATA_NO = HH.JDATA_NO AND ")
        SB_W.AppendLine("   JH.KAISYA_CD = '" & gstrKaiCd & "' ")

        SB_W.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        SB_W.AppendLine("   TI.TIKU_CD = HH.TIKU_CD AND ")
        SB_W.AppendLine("   TI.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Also joined inside the receipt subquery under the same alias, because the condition
        ' fragment may refer to SR.SIHSK_CD.
        SB_W.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        SB_W.AppendLine("   SR.SIRSK_CD= HH.SIRSK_CD AND ")
        SB_W.AppendLine("   SR.KAISYA_CD = '" & gstrKaiCd & "' ")

        SB_W.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        SB_W.AppendLine("   TN.TAN_CD = HH.TAN_CD AND ")
        SB_W.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "' ")

        SB_W.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        SB_W.AppendLine("   JG.JIGYOU_CD = HH.JIGYOU_CD AND ")
        SB_W.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' A second join to M29_TANTO under its own alias resolves the name of the user in INPMAN,
        ' separate from the TAN_CD join above.
        SB_W.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        SB_W.AppendLine("   M29_INP.TAN_CD = HH.INPMAN AND ")
        SB_W.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

        '   一部条件が異なる為、特殊な書き方となっている
        If PI_GetHdOnly = False Then

            ' LEFT JOIN keeps headers that have no lines; their single row has NULL line columns,
            ' which SetToStructBd detects through HMEI_SEQ.
            SB_W.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ")
            SB_W.AppendLine("   HB.HDATA_NO = HH.HDATA_NO AND ")
            SB_W.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' ")

            SB_W.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            SB_W.AppendLine("   DK.DENKU_CD = HB.DENKU_CD AND ")
            SB_W.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "' ")

            SB_W.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            SB_W.AppendLine("   SK.SOUKO_CD = HB.SOUKO_CD AND ")
            SB_W.AppendLine("   SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            SB_W.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            SB_W.AppendLine("   HS.HIN_SYU_CD = HB.HIN_SYU_CD AND ")
            SB_W.AppendLine("   HS.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' This join matches on the tax code alone, with no company condition, unlike the other
            ' master joins.
            SB_W.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            SB_W.AppendLine("  (HB.KAZEI_CD = KH.KAZEI) ")

            ' Receipt totals per line are computed in a derived table and joined back to each line
            ' on HDATA_NO and HMEI_SEQ, so one line still yields one row however many receipts it
            ' has.
            SB_W.AppendLine(" LEFT JOIN ")
            SB_W.AppendLine("  (")

            SB_W.AppendLine()
            SB_W.AppendLine("--- 発注入荷履歴_集計 ")
            SB_W.AppendLine("SELECT ")
            SB_W.AppendLine(" HB.KAISYA_CD, HB.HDATA_NO, HB.HMEI_SEQ, ")
            ' COUNT of NYUUKA_NO counts only matched receipt rows, so a line with none gets 0,
            ' while its SUMs are NULL there and become 0 through the outer ISNULL.
            SB_W.AppendLine(" COUNT(D23.NYUUKA_NO) AS NyuukaCnt, ")
            SB_W.AppendLine(" SUM(D23.SIR_SUR) AS NyuukaSur, ")
            SB_W.AppendLine(" SUM(D23.SIR_JUR) AS NyuukaJur, ")
            SB_W.AppendLine(" SUM(D23.SIR_KIN) AS NyuukaKin ")
            SB_W.AppendLine("FROM ")
            SB_W.AppendLine(" D21_HTU_HD AS HH ")
            SB_W.AppendLine(" LEFT JOIN D22_HTU_BD AS HB ON ")
            SB_W.AppendLine("   HB.HDATA_NO = HH.HDATA_NO AND ")
            SB_W.AppendLine("   HB.KAISYA_CD = '" & gstrKaiCd & "' ")
            SB_W.AppendLine(" LEFT JOIN D23_HTU_NYUUKA AS D23 ON ")
            SB_W.AppendLine("   D23.HDATA_NO = HB.HDATA_NO AND ")
            SB_W.AppendLine("   D23.HMEI_SEQ = HB.HMEI_SEQ AND ")
            SB_W.AppendLine("   D23.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Joined only so that the SR alias used by the shared condition fragment exists inside
            ' the subquery.
            SB_W.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            SB_W.AppendLine("   SR.SIRSK_CD= HH.SIRSK_CD AND ")
            SB_W.AppendLine("   SR.KAISYA_CD = HH.KAISYA_CD ")
            SB_W.AppendLine("WHERE ")
            ' The same condition text as the outer WHERE, so only the slips being read are
            ' aggregated.
            SB_W.AppendLine(WW_SqlJoken)
            ' One aggregate row per company, slip and line; the join back uses only HDATA_NO and
            ' HMEI_SEQ because the fragment already limits HH to gstrKaiCd.
            SB_W.AppendLine("GROUP BY ")
            SB_W.AppendLine(" HB.KAISYA_CD, HB.HDATA_NO, HB.HMEI_SEQ ")
            SB_W.AppendLine()
            SB_W.AppendLine("  ) AS D23_G ON ")
            SB_W.AppendLine("   D23_G.HDATA_NO = HB.HDATA_NO AND ")
            SB_W.AppendLine("   D23_G.HMEI_SEQ = HB.HMEI_SEQ  ")

            SB_W.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            SB_W.AppendLine("   HN.HIN_CD = HB.HIN_CD AND ")
            SB_W.AppendLine("   HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Links each line to its order line by JDATA_NO and JMEI_SEQ; that order line's
            ' LINE_NO comes back as JLINE_NO, 0 when there is no link.
            SB_W.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            SB_W.AppendLine("   JB.JDATA_NO = HB.JDATA_NO AND ")
            SB_W.AppendLine("   JB.JMEI_SEQ = HB.JMEI_SEQ AND ")
            SB_W.AppendLine("   JB.KAISYA_CD = '" & gstrKaiCd & "' ")

        End If

        SB_W.AppendLine("WHERE ")
        ' The same fragment again, now filtering the outer query.
        SB_W.AppendLine(WW_SqlJoken)

        '   ORDER BY
        SB_W.AppendLine("ORDER BY ")
        With Me.m_Joken
            ' Default sort is by slip, then line; GetDenpyoLst depends on the slip part, and
            ' GetOneDenpyo gets its lines in LINE_NO order from the line part.
            If .OrderBy = "" Then
                SB_W.AppendLine(" HH.HDATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    SB_W.AppendLine(" , HB.LINE_NO ASC ")
                End If
            Else
                ' A custom OrderBy replaces both keys and is inserted as given; it must use the HH
                ' and HB aliases and, for GetDenpyoLst, keep each slip's rows together.
                SB_W.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        Return SB_W.ToString
    End Function

    ''' <summary>
    ''' Copies one result row into a header structure. Initialize runs first, so previous lines and
    ''' Max_HMEI_SEQ are dropped and Bd becomes a new empty list. String columns are trimmed; the
    ''' three timestamps become "yyyy/MM/dd HH:mm:ss" strings formatted with the invariant culture,
    ''' so the text does not depend on the machine's settings. The direct conversions throw on
    ''' DBNull, so the header columns are expected to be non-null; the joined values are already
    ''' guarded by ISNULL.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As CLS_D21_Htu.gtypHtuHd)

        PO_Struct.Initialize()

        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.HDATA_NO = CInt(PI_dr("HDATA_NO"))
        PO_Struct.HTU_NO = CStr(PI_dr("HTU_NO")).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.NOUKI_YMD = CStr(PI_dr("NOUKI_YMD")).Trim
        PO_Struct.TIKU_CD = CStr(PI_dr("TIKU_CD")).Trim
        PO_Struct.SIRSK_CD = CStr(PI_dr("SIRSK_CD")).Trim
        PO_Struct.SIRSK_NM1 = CStr(PI_dr("SIRSK_NM1")).Trim
        PO_Struct.SIRSK_NM2 = CStr(PI_dr("SIRSK_NM2")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr("GOTANTOU")).Trim
        ' The stored integer is cast straight to the enum; a value with no matching member is kept
        ' as its number without an error.
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
        PO_Struct.CHOKUSO_CD = CStr(PI_dr("CHOKUSO_CD")).Trim
        PO_Struct.CHOKUSO_NM1 = CStr(PI_dr("CHOKUSO_NM1")).Trim
        PO_Struct.CHOKUSO_NM2 = CStr(PI_dr("CHOKUSO_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr("ADR2")).Trim
        PO_Struct.ADR3 = CStr(PI_dr("ADR3")).Trim
        PO_Struct.ADR4 = CStr(PI_dr("ADR4")).Trim
        PO_Struct.TELNO = CStr(PI_dr("TELNO")).Trim
        PO_Struct.FAXNO = CStr(PI_dr("FAXNO")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.TUKA_CD = CStr(PI_dr("TUKA_CD")).Trim
        ' Initialize would give 1, but a loaded row always overwrites it with the stored rate.
        PO_Struct.RATE = CDec(PI_dr("RATE"))
        PO_Struct.SHIP_VIA = CStr(PI_dr("SHIP_VIA")).Trim
        PO_Struct.MEMO = CStr(PI_dr("MEMO")).Trim
        PO_Struct.FILE_PATH = CStr(PI_dr("FILE_PATH")).Trim
        PO_Struct.DENHA_FL = CInt(PI_dr("DENHA_FL"))
        PO_Struct.DENHA_GAI_FL = CInt(PI_dr("DENHA_GAI_FL"))
        PO_Struct.IMPORT_FL = CInt(PI_dr("IMPORT_FL"))
        ' Four-digit year, slashes and a 24-hour clock; any code that compares or parses these
        ' strings must use the same pattern.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        ' -1 when the slip has no linked order header, which turns off the order-counter check in
        ' InsertOneDenpyo.
        PO_Struct.CNTER_Jyu = CInt(PI_dr("CNTER_Jyu"))
        ' Supplier rounding flags, already defaulted to Down in SQL when the supplier row is
        ' missing.
        PO_Struct.KNG_HSU_FL = CType(PI_dr("KNG_HSU_FL"), FKDef.genmKngHsuFl)
        PO_Struct.TAX_HSU_FL = CType(PI_dr("TAX_HSU_FL"), FKDef.genmTaxHsuFl)
        PO_Struct.CNTER_Sir = CInt(PI_dr("CNTER_Sir"))
        ' Display names from LEFT JOINed masters arrive as "" when the master row is missing.
        PO_Struct.TIKU_NM = CStr(PI_dr("TIKU_NM")).Trim
        PO_Struct.SIRSK_RM = CStr(PI_dr("SIRSK_RM")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim

    End Sub

    ''' <summary>
    ''' Appends one line from a joined row to PO_Struct.Bd and raises Max_HMEI_SEQ when this line's
    ''' HMEI_SEQ is larger. It must run after SetToStructHd for the same structure, because that
    ''' call is what creates the Bd list.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As CLS_D21_Htu.gtypHtuHd)

        ' A NULL HMEI_SEQ comes from a header without lines in the LEFT JOIN; nothing is added, so
        ' such a slip ends with an empty Bd.
        If IsDBNull(PI_dr("HMEI_SEQ")) Then Exit Sub

        ' A fresh value for each row; Initialize sets KousinSiji to Skip, DelChk to False and the
        ' DOUJIHTU link fields to 0, so loaded lines are not written back unless the caller
        ' changes KousinSiji.
        Dim WW_Struct_Bd As New CLS_D21_Htu.gtypHtuBd
        WW_Struct_Bd.Initialize()

        WW_Struct_Bd.HMEI_SEQ = CInt(PI_dr("HMEI_SEQ"))
        WW_Struct_Bd.LINE_NO = CInt(PI_dr("LINE_NO"))
        WW_Struct_Bd.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        ' Read through the Bd_ aliases from MakeSqlRead, because the unaliased names hold the
        ' header's values.
        WW_Struct_Bd.JDATA_NO = CInt(PI_dr("Bd_JDATA_NO"))
        WW_Struct_Bd.JYU_NO = CStr(PI_dr("Bd_JYU_NO")).Trim
        WW_Struct_Bd.JMEI_SEQ = CInt(PI_dr("JMEI_SEQ"))
        ' 0 when the line has no linked order line, from the ISNULL in the query.
        WW_Struct_Bd.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        WW_Struct_Bd.NYUUKA_FL = CType(PI_dr("NYUUKA_FL"), FKDef.genmNyuukaFl)
        WW_Struct_Bd.SOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
        WW_Struct_Bd.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        ' HIN_NM1, KIKAKU, G_TANKA_FL, BIKOU and BIKOU2 are kept untrimmed, unlike the code
        ' fields, so leading or trailing spaces in those texts survive a load and save.
        WW_Struct_Bd.HIN_NM1 = CStr(PI_dr("HIN_NM1"))
        WW_Struct_Bd.KIKAKU = CStr(PI_dr("KIKAKU"))
        WW_Struct_Bd.HIN_SYU_CD = CStr(PI_dr("HIN_SYU_CD")).Trim
        WW_Struct_Bd.KAZEI_CD = CStr(PI_dr("KAZEI_CD")).Trim
        WW_Struct_Bd.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        WW_Struct_Bd.G_TANKA_FL = CStr(PI_dr("G_TANKA_FL"))
        WW_Struct_Bd.IRI_SUR = CDec(PI_dr("IRI_SUR"))
        WW_Struct_Bd.CASE_SUR = CDec(PI_dr("CASE_SUR"))
        WW_Struct_Bd.TANI_JUR = CDec(PI_dr("TANI_JUR"))
        WW_Struct_Bd.SUR = CDec(PI_dr("SUR"))
        WW_Struct_Bd.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        WW_Struct_Bd.JUR = CDec(PI_dr("JUR"))
        WW_Struct_Bd.TANKA = CDec(PI_dr("TANKA"))
        WW_Struct_Bd.KIN = CDec(PI_dr("KIN"))
        WW_Struct_Bd.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        WW_Struct_Bd.ZEI = CDec(PI_dr("ZEI"))
        WW_Struct_Bd.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))
        WW_Struct_Bd.NOUKI_YMD = CStr(PI_dr("Bd_NOUKI_YMD")).Trim
        WW_Struct_Bd.GAI_TANKA = CDec(PI_dr("GAI_TANKA"))
        WW_Struct_Bd.GAI_KIN = CDec(PI_dr("GAI_KIN"))
        WW_Struct_Bd.BIKOU = CStr(PI_dr("BIKOU"))
        WW_Struct_Bd.BIKOU2 = CStr(PI_dr("BIKOU2"))
        WW_Struct_Bd.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        WW_Struct_Bd.TRK_YMD = CDate(PI_dr("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WW_Struct_Bd.MNT_YMD = CDate(PI_dr("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WW_Struct_Bd.CHG_YMD = CDate(PI_dr("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        WW_Struct_Bd.INPMAN = CStr(PI_dr("Bd_INPMAN")).Trim
        WW_Struct_Bd.CNTER = CInt(PI_dr("Bd_CNTER"))
        WW_Struct_Bd.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        WW_Struct_Bd.SOUKO_RM = CStr(PI_dr("SOUKO_RM")).Trim
        WW_Struct_Bd.Sou_JIGYOU_CD = CStr(PI_dr("Sou_JIGYOU_CD")).Trim
        WW_Struct_Bd.HIN_SYU_RM = CStr(PI_dr("HIN_SYU_RM")).Trim
        WW_Struct_Bd.Hin_SYOKEIHI_FL = CInt(PI_dr("Hin_SYOKEIHI_FL"))
        WW_Struct_Bd.Hin_LOT_FL = CType(PI_dr("Hin_LOT_FL"), FKDef.genmLotFl)
        ' The product-kind class comes from a string column defaulted to '' in SQL, and is
        ' converted to the enum here.
        WW_Struct_Bd.HIN_SYU_BNR = CType(PI_dr("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)
        WW_Struct_Bd.KAZEI_RM = CStr(PI_dr("KAZEI_RM")).Trim
        ' Receipt totals are only loaded here; none of the write helpers store them back.
        WW_Struct_Bd.NyuukaCnt = CInt(PI_dr("NyuukaCnt"))
        WW_Struct_Bd.NyuukaSur = CDec(PI_dr("NyuukaSur"))
        WW_Struct_Bd.NyuukaJur = CDec(PI_dr("NyuukaJur"))
        WW_Struct_Bd.NyuukaKin = CDec(PI_dr("NyuukaKin"))
        WW_Struct_Bd.Hin_JUR_TANI_NM = CStr(PI_dr("Hin_JUR_TANI_NM")).Trim
        WW_Struct_Bd.Hin_JIGYOU_CD = CStr(PI_dr("Hin_JIGYOU_CD")).Trim
        WW_Struct_Bd.Hin_KAZEI_SIRCD = CStr(PI_dr("Hin_KAZEI_SIRCD")).Trim
        WW_Struct_Bd.Hin_TANI_JUR = CDec(PI_dr("Hin_TANI_JUR"))
        WW_Struct_Bd.Hin_HIRI_SUR = CDec(PI_dr("Hin_HIRI_SUR"))
        ' When the product master row is missing, the SQL default is the NotNeed member, the same
        ' value Initialize uses.
        WW_Struct_Bd.Hin_ZAIKO_YOUHI = CType(PI_dr("Hin_ZAIKO_YOUHI"), FKDef.genmZaikoYouhi)

        ' Example: lines loaded with HMEI_SEQ 1, 4 and 2 leave Max_HMEI_SEQ at 4, whatever their
        ' LINE_NO order.
        If PO_Struct.Max_HMEI_SEQ < WW_Struct_Bd.HMEI_SEQ Then PO_Struct.Max_HMEI_SEQ = WW_Struct_Bd.HMEI_SEQ

        PO_Struct.Bd.Add(WW_Struct_Bd)

    End Sub

    ''' <summary>
    ''' 伝票をまとめて更新する
    ''' </summary>
    ''' <param name="PI_HdList">発注情報リスト</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PI_CanCommit">TRUEの時にはこのメソッド内で更新処理をコミットする</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PO_SaiWrnMsg">採番不足警告メッセージ</param>
    ''' <returns>OK:0,他端末更新済み:-100,対象データなし:-150,Err:-255</returns>
    ''' <remarks></remarks>
    Public Function WriteFromList(ByRef PI_HdList As List(Of CLS_D21_Htu.gtypHtuHd),
                                  ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                  ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "WriteFromList"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Applies a list of slips in order, dispatching on each slip's KousinSiji to
        ' InsertOneDenpyo, UpdateOneDenpyo or DeleteOneDenpyo; other values are passed over. Each
        ' call gets PI_CanCommit False, so the whole list shares this method's transaction (when
        ' PI_CanCommit is True) and the first failure rolls all of it back. -100 and -150 from an
        ' update or delete are returned as they are; any other failure, including -100 or -150
        ' from an insert's order lock, comes back as -255.
        Dim WK_Ret As Integer
        Dim WW_InTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            ' A Nothing or empty list counts as success and no transaction is started.
            If PI_HdList Is Nothing Then
                WW_Ret = C_NORMAL
                Exit Try
            End If
            If PI_HdList.Count = 0 Then
                WW_Ret = C_NORMAL
                Exit Try
            End If

            ' With PI_CanCommit False the caller owns the transaction; this method neither begins,
            ' commits nor rolls back anything, so after a failure the caller must roll back.
            If PI_CanCommit Then
                If Me.m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                WW_InTrans = True
            End If

            For i As Integer = 0 To PI_HdList.Count - 1

                ' Skip, and any value not listed, matches no Case and the slip is left alone.
                Select Case PI_HdList(i).KousinSiji
                    Case CLS_D21_Htu.enmKouSiji.Add             '更新区分が追加の場合
                        ' The list element is passed ByRef through the List indexer, so VB copies
                        ' the modified structure back through the indexer's setter and the
                        ' HDATA_NO and HTU_NO assigned during numbering end up in the caller's
                        ' list. Each insert clears PO_SaiWrnMsg first, so after several inserts
                        ' only the last one's warning remains.
                        WK_Ret = InsertOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg, "", PO_SaiWrnMsg)
                        If WK_Ret <> C_NORMAL Then
                            Exit Try
                        End If

                    Case CLS_D21_Htu.enmKouSiji.Upd             '更新区分が更新の場合
                        WK_Ret = UpdateOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        ' The conflict codes are kept so the caller can tell "changed elsewhere"
                        ' (-100) and "deleted elsewhere" (-150) apart from a plain error.
                        If WK_Ret = -100 OrElse WK_Ret = -150 Then
                            WW_Ret = WK_Ret
                            Exit Try
                        ElseIf WK_Ret <> C_NORMAL Then
                            Exit Try
                        End If

                    Case CLS_D21_Htu.enmKouSiji.Del             '更新区分が削除の場合
                        WK_Ret = DeleteOneDenpyo(PI_HdList(i), PI_MntYmd, False, PO_ErrMsg)
                        If WK_Ret = -100 OrElse WK_Ret = -150 Then
                            WW_Ret = WK_Ret
                            Exit Try
                        ElseIf WK_Ret <> C_NORMAL Then
                            Exit Try
                        End If
                End Select
            Next

            ' Commit only after every slip succeeded; clearing WW_InTrans stops the Finally block
            ' from rolling back committed work.
            If PI_CanCommit Then
                Me.m_Com01.Commit()
                WW_InTrans = False
            End If

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        Finally
            ' Runs on every exit path; if the transaction was begun here and not committed, which
            ' covers every Exit Try and exception after BeginTrans, everything written for the
            ' list is undone.
            If PI_CanCommit Then
                If WW_InTrans = True Then
                    Call Me.m_Com01.RollBack()
                    WW_InTrans = False
                End If
            End If
        End Try

        ' C_NORMAL only when the loop ran to the end.
        Return WW_Ret

    End Function

    ''' <summary>
    ''' 伝票を追加する
    ''' </summary>
    ''' <param name="PI_HdStruct">更新用構造体</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PI_CanCommit">TRUEの時にはこのメソッド内で更新処理をコミットする</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PO_DenNoMsg">採番警告メッセージ</param>
    ''' <param name="PO_SaiWrnMsg">採番不足警告メッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                    ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String, ByRef PO_DenNoMsg As String,
                                    ByRef PO_SaiWrnMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "InsertOneDenpyo"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Adds one new slip: validates the order-link fields, takes new numbers from
        ' FK01_GetSaiban, raises the linked order header's counter, inserts the header and the Add
        ' lines, links order lines, writes logs, then commits if PI_CanCommit. The new numbers are
        ' written into PI_HdStruct, so the caller sees the assigned HDATA_NO and, unless slip
        ' numbers are entered by hand, HTU_NO. Lines marked anything other than Add are neither
        ' validated nor written here.
        Dim WK_Ret As Integer
        Dim WW_InTrans As Boolean = False

        ' Receives the numbering method, the new data and slip numbers, and the range limits that
        ' drive the warning at the end.
        Dim WW_Saiban As FK01.typSaiban          '採番方法
        WW_Saiban = Nothing

        Try
            PO_ErrMsg = ""
            ' Cleared up front so a failed call never hands back an earlier call's warning.
            PO_SaiWrnMsg = ""

            ' The header's JDATA_NO and JYU_NO must be both set or both empty. Example: JDATA_NO
            ' 37 with a blank JYU_NO fails; 0 with a blank JYU_NO passes. The And operators
            ' evaluate both sides, so a Nothing JYU_NO throws and ends in the Catch with -255.
            Dim WW_Err1 As Boolean = False      'エラーチェックフラグ 1:エラー
            '   発注ヘッダにデータNo、伝票分類、伝票Noをそろって入れていないが双方に入っていること
            If (PI_HdStruct.JDATA_NO <> 0 And PI_HdStruct.JYU_NO.Trim <> "") OrElse
                        (PI_HdStruct.JDATA_NO = 0 And PI_HdStruct.JYU_NO.Trim = "") Then
            Else
                WW_Err1 = True
            End If

            If WW_Err1 = True Then
                PO_ErrMsg = "発注ヘッダ更新用構造体の設定に矛盾があります。" & vbNewLine _
                                      & "（PI_HdStruct.JDATA_NO = " & CStr(PI_HdStruct.JDATA_NO) _
                                      & "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbNewLine _
                                      & vbNewLine & "<" & C_CLASS_NAME & "." & THIS_METHOD_NAME & "関数>"
                Exit Try
            End If

            '   発注ボディにデータNo、伝票分類、伝票Noをそろって入れていないが双方に入っていること
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Only lines marked Add are checked, since only they are written by this method.
                With PI_HdStruct.Bd(i)
                    Select Case .KousinSiji
                        Case CLS_D21_Htu.enmKouSiji.Add
                            Dim WW_Err2 As Boolean = False
                            ' Lines follow the header rule and add one more: a line without order
                            ' link must also have JMEI_SEQ 0. Example: JDATA_NO 0, JYU_NO "",
                            ' JMEI_SEQ 3 fails; JDATA_NO 12, JYU_NO "12", JMEI_SEQ 0 passes, since
                            ' JMEI_SEQ is not checked for linked lines.
                            If (.JDATA_NO <> 0 And .JYU_NO.Trim <> "") OrElse
                               (.JDATA_NO = 0 And .JYU_NO.Trim = "") Then
                                If (.JDATA_NO = 0 And .JYU_NO.Trim = "") Then
                                    If .JMEI_SEQ <> 0 Then
                                        WW_Err2 = True
                                    End If
                                End If
                            Else
                                WW_Err2 = True
                            End If

                            If WW_Err2 = True Then
                                PO_ErrMsg = "発注ボディ更新用構造体の設定に矛盾があります。" & vbNewLine _
                                         & "（PI_HdStruct.Bd(" & CStr(i) & ").JDATA_NO = " & CStr(.JDATA_NO) _
                                             & "、PI_HdStruct.Bd(" & CStr(i) & ").JYU_NO = '" & CStr(.JYU_NO) & "'" & vbNewLine _
                                             & "　PI_HdStruct.Bd(" & CStr(i) & ").JMEI_SEQ = " & CStr(.JMEI_SEQ) & "）" & vbNewLine _
                                         & vbNewLine & "<" & C_CLASS_NAME & "." & THIS_METHOD_NAME & "関数>"

                                Exit Try
                            End If
                    End Select

                End With
            Next

            ' Validation runs before the transaction, so a rejected structure never reaches the
            ' database.
            If PI_CanCommit Then
                If Me.m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                WW_InTrans = True
            End If

            '-----------------------------
            '   採番（共通処理）
            '-----------------------------
            WK_Ret = FK01_GetSaiban(True, "0", PI_HdStruct.DEN_YMD, WW_Saiban.SAIBANHOU,
                    WW_Saiban.DATA_NO, WW_Saiban.DEN_NO, PO_ErrMsg, WW_Saiban.MIN_NO, WW_Saiban.MAX_NO)
            ' A numbering failure keeps the message FK01_GetSaiban put into PO_ErrMsg and returns
            ' -255; the Finally block rolls back if the transaction is this method's.
            If WK_Ret <> C_NORMAL Then
                Exit Try
            End If

            '採番した発注伝票番号およびデータNo-全てセット
            PI_HdStruct.HDATA_NO = WW_Saiban.DATA_NO
            ' When the numbering method is Nyuryoku the caller's own HTU_NO is kept; otherwise the
            ' generated slip number replaces it. HDATA_NO is replaced in every case.
            If WW_Saiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                PI_HdStruct.HTU_NO = CStr(WW_Saiban.DEN_NO)
            End If

            '-----------------------------
            '   受注ヘッダーの更新
            '-----------------------------
            If PI_HdStruct.JDATA_NO <> 0 Then
                ' The linked order header is locked with the counter the caller loaded
                ' (CNTER_Jyu); -1 skips the comparison, and a changed counter returns -100 before
                ' any row of this slip has been written.
                WK_Ret = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER_Jyu)
                If WK_Ret = -100 OrElse WK_Ret = -150 Then
                    WW_Ret = WK_Ret
                    Exit Try
                ElseIf WK_Ret <> C_NORMAL Then
                    Exit Try
                End If

                ' Raising the order header's counter means other clients that loaded the old value
                ' get -100 at their next lock, so linking a new slip counts as a change to the
                ' order.
                WK_Ret = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.JDATA_NO, PO_ErrMsg)
                If WK_Ret <> C_NORMAL Then
                    Exit Try
                End If
            End If

            '-----------------------------
            '   発注ヘッダー(発注データヘッダー）の更新
            '-----------------------------
            WK_Ret = Insert_D21_HTU_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' Header before lines; a header insert failure ends the call before any line is
            ' written.
            If WK_Ret <> C_NORMAL Then
                Exit Try
            End If
            '-----------------------------
            '   発注ボディー(発注データボディ）の更新
            '-----------------------------
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                Select Case PI_HdStruct.Bd(i).KousinSiji
                    Case CLS_D21_Htu.enmKouSiji.Add
                        ' Each Add line is stored under the header's freshly assigned HDATA_NO and
                        ' HTU_NO, not the values held in the line structure.
                        WK_Ret = Insert_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO,
                                   PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                        If WK_Ret <> C_NORMAL Then
                            Exit Try
                        End If

                        '2019/02/08　ADD　明細行が他の発注に紐付いている発注-受注紐付の場合、紐付発注伝票Noを更新
                        If PI_HdStruct.Bd(i).DOUJIHTU_JDATA_NO <> 0 AndAlso PI_HdStruct.Bd(i).DOUJIHTU_JMEI_SEQ <> 0 AndAlso '既存の紐付がある場合の制御
                            PI_HdStruct.Bd(i).DOUJIHTU_JDATA_NO = PI_HdStruct.Bd(i).JDATA_NO AndAlso PI_HdStruct.Bd(i).DOUJIHTU_JMEI_SEQ = PI_HdStruct.Bd(i).JMEI_SEQ Then
                            WK_Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(i).JDATA_NO, PI_HdStruct.Bd(i).JMEI_SEQ,
                                                       PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO, PI_MntYmd, PO_ErrMsg)
                            If WK_Ret <> C_NORMAL Then
                                Exit Try
                            End If
                        End If
                End Select
            Next

            '-----------------------------
            '   発注ヘッダー履歴(発注データヘッダー_log）の作成
            '-----------------------------
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' The logs copy the rows just inserted through INSERT ... SELECT, so they must
                ' come after the header and line inserts.
                WK_Ret = Insert_DR21_HTU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                If WK_Ret <> C_NORMAL Then
                    Exit Try
                End If

                '-----------------------------
                '   発注ボディー履歴(発注データボディ_log）の作成
                '-----------------------------
                WK_Ret = Insert_DR22_HTU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Insert, PI_MntYmd, PO_ErrMsg)
                ' Logs every stored line of the slip, which for a new slip are exactly the Add
                ' lines inserted above.
                If WK_Ret <> C_NORMAL Then
                    Exit Try
                End If
            End If


            ' The warning below is built after the commit, so it never affects whether the slip is
            ' saved.
            If PI_CanCommit Then
                Call Me.m_Com01.Commit()
                WW_InTrans = False
            End If

            ' MAX_NO 0 means no upper limit was reported, and no warning is given.
            If WW_Saiban.MAX_NO <> 0 Then
                ' Example: MAX_NO 999999 and DATA_NO 960000 leave 39999 numbers, below 50000, so
                ' the warning shows "39,999"; with 100000 left no warning is set.
                If (WW_Saiban.MAX_NO - WW_Saiban.DATA_NO) < 50000 Then
                    PO_SaiWrnMsg = "*** 警告 ***" _
                        & vbNewLine _
                        & vbNewLine & "伝票分類＝発注のデータNoが、" _
                        & vbNewLine & "あと " & Format((WW_Saiban.MAX_NO - WW_Saiban.DATA_NO), "#,##0") & " 件で採番範囲の上限に達します。" _
                        & vbNewLine & vbNewLine & "システム担当者に連絡して下さい。"
                End If
            End If

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        Finally
            If PI_CanCommit Then
                If WW_InTrans = True Then
                    Call Me.m_Com01.RollBack()
                    WW_InTrans = False
                End If
            End If
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 発注入荷履歴テーブルへの伝票追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PI_HtuNo">発注伝票Nｏ</param>
    ''' <param name="PI_HMeiSeq">発注明細SEQ</param>
    ''' <param name="PI_NyuukaNo">入荷No</param>
    ''' <param name="PI_SirDataNo">仕入データNo</param>
    ''' <param name="PI_SirMeiSeq">仕入明細SEQ</param>
    ''' <param name="PI_SirSur">仕入数量</param>
    ''' <param name="PI_SirJur">仕入重量</param>
    ''' <param name="PI_SirKin">仕入金額</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Private Function Insert_D23_HTU_NYUUKA(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer,
                                    ByVal PI_HtuNo As String, ByVal PI_HMeiSeq As Integer, ByVal PI_NyuukaNo As Integer,
                                    ByVal PI_SirDataNo As Integer, ByVal PI_SirMeiSeq As Integer,
                                    ByVal PI_SirSur As Decimal, ByVal PI_SirJur As Decimal, ByVal PI_SirKin As Decimal,
                                    ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Insert_D23_HTU_NYUUKA"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Inserts one receipt-history row tying a line (HDATA_NO, HMEI_SEQ) and a receipt number
        ' to SIR_DATA_NO and MEI_SEQ with their quantity, weight and amount. TRK_YMD, MNT_YMD and
        ' CHG_YMD all take PI_MntYmd, and INPMAN is the current user from FK01.gstrInpMan. A
        ' duplicate key and a lock error get separate messages naming the key that was involved.
        Dim WW_Com01Err As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            Dim WW_sSQL As String = ""
            WW_sSQL = ""
            WW_sSQL &= "INSERT INTO D23_HTU_NYUUKA ("
            WW_sSQL &= " KAISYA_CD, "
            WW_sSQL &= " HDATA_NO, "
            WW_sSQL &= " HTU_NO, "
            WW_sSQL &= " HMEI_SEQ, "
            WW_sSQL &= " NYUUKA_NO, "
            WW_sSQL &= " SIR_DATA_NO, "
            WW_sSQL &= " MEI_SEQ, "
            WW_sSQL &= " SIR_SUR, "
            WW_sSQL &= " SIR_JUR, "
            WW_sSQL &= " SIR_KIN, "
            WW_sSQL &= " TRK_YMD, "
            WW_sSQL &= " MNT_YMD, "
            WW_sSQL &= " CHG_YMD, "
            WW_sSQL &= " INPMAN "
            WW_sSQL &= ") VALUES ("
            WW_sSQL &= " '" & Com06_ForSql(PI_KaisyaCd, False) & "', "
            WW_sSQL &= " " & CStr(PI_HDataNo) & ", "
            ' Padded to nine characters like every other HTU_NO this class writes, so
            ' MakeSqlRead's padded comparisons keep matching.
            WW_sSQL &= " '" & Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False) & "', "
            WW_sSQL &= " " & CStr(PI_HMeiSeq) & ", "
            WW_sSQL &= " " & CStr(PI_NyuukaNo) & ", "
            WW_sSQL &= " " & CStr(PI_SirDataNo) & ", "
            WW_sSQL &= " " & CStr(PI_SirMeiSeq) & ", "
            WW_sSQL &= " " & CStr(PI_SirSur) & ", "
            WW_sSQL &= " " & CStr(PI_SirJur) & ", "
            WW_sSQL &= " " & CStr(PI_SirKin) & ", "
            WW_sSQL &= " '" & Com06_ForSql(PI_MntYmd, False) & "', "
            WW_sSQL &= " '" & Com06_ForSql(PI_MntYmd, False) & "', "
            WW_sSQL &= " '" & Com06_ForSql(PI_MntYmd, False) & "', "
            WW_sSQL &= " '" & FK01.gstrInpMan & "' "
            WW_sSQL &= ")"

            ' The affected-row count is not checked; the result code alone decides success.
            WW_Com01Err = Me.m_Com01.RunSql(WW_sSQL, 0)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                Case Com01Def.Com01Err.PrKeyErr
                    'キー重複
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine _
                               & "(発注入荷履歴　データNo[" & CStr(PI_HDataNo) & "]　発注明細SEQ[" & CStr(PI_HMeiSeq) & "]　入荷No[" & CStr(PI_NyuukaNo) & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine _
                               & "(発注入荷履歴　データNo[" & CStr(PI_HDataNo) & "]　発注明細SEQ[" & CStr(PI_HMeiSeq) & "]　入荷No[" & CStr(PI_NyuukaNo) & "])"
                    Exit Try
                Case Else
                    '追加時エラー
                    PO_ErrMsg = "発注入荷履歴の追加に失敗しました。" & vbNewLine _
                               & "(発注入荷履歴　データNo[" & CStr(PI_HDataNo) & "]　発注明細SEQ[" & CStr(PI_HMeiSeq) & "]　入荷No[" & CStr(PI_NyuukaNo) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 伝票を更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">更新用構造体</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PI_CanCommit">TRUEの時にはこのメソッド内で更新処理をコミットする</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                    ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "UpdateOneDenpyo"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Saves changes to an existing slip: validates the order-link fields of the Add and Upd
        ' lines, locks the header with the CNTER loaded by the caller, rewrites the header
        ' (raising CNTER), then inserts, updates or deletes each line by its own KousinSiji, and
        ' finally writes logs. Unlike the insert path it does not lock or touch the linked order
        ' header. -100 or -150 from the lock is returned as it is.
        Dim WK_Ret As Integer
        Dim WW_InTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            Dim WW_Err1 As Boolean = False      'エラーチェックフラグ 1:エラー
            '   発注ヘッダにデータNo、伝票分類、伝票Noをそろって入れていないが双方に入っていること
            If (PI_HdStruct.JDATA_NO <> 0 And PI_HdStruct.JYU_NO.Trim <> "") OrElse
                        (PI_HdStruct.JDATA_NO = 0 And PI_HdStruct.JYU_NO.Trim = "") Then
            Else
                WW_Err1 = True
            End If

            If WW_Err1 = True Then
                PO_ErrMsg = "発注ヘッダ更新用構造体の設定に矛盾があります。" & vbNewLine _
                                      & "（PI_HdStruct.JDATA_NO = " & CStr(PI_HdStruct.JDATA_NO) _
                                      & "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbNewLine _
                                      & vbNewLine & "<" & C_CLASS_NAME & "." & THIS_METHOD_NAME & "関数>"
                Exit Try
            End If

            '   発注ボディにデータNo、伝票分類、伝票Noをそろって入れていないが双方に入っていること
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                With PI_HdStruct.Bd(i)
                    Select Case .KousinSiji
                        ' Del and Skip lines are not checked because they write no link fields.
                        Case CLS_D21_Htu.enmKouSiji.Add, CLS_D21_Htu.enmKouSiji.Upd
                            Dim WW_Err2 As Boolean = False
                            If (.JDATA_NO <> 0 And .JYU_NO.Trim <> "") OrElse
                               (.JDATA_NO = 0 And .JYU_NO.Trim = "") Then
                                If (.JDATA_NO = 0 And .JYU_NO.Trim = "") Then
                                    If .JMEI_SEQ <> 0 Then
                                        WW_Err2 = True
                                    End If
                                End If
                            Else
                                WW_Err2 = True
                            End If

                            If WW_Err2 = True Then
                                PO_ErrMsg = "発注ボディ更新用構造体の設定に矛盾があります。" & vbNewLine _
                                         & "（PI_HdStruct.Bd(" & CStr(i) & ").JDATA_NO = " & CStr(.JDATA_NO) _
                                             & "、PI_HdStruct.Bd(" & CStr(i) & ").JYU_NO = '" & CStr(.JYU_NO) & "'" & vbNewLine _
                                             & "　PI_HdStruct.Bd(" & CStr(i) & ").JMEI_SEQ = " & CStr(.JMEI_SEQ) & "）" & vbNewLine _
                                         & vbNewLine & "<" & C_CLASS_NAME & "." & THIS_METHOD_NAME & "関数>"

                                Exit Try
                            End If
                    End Select

                End With
            Next

            If PI_CanCommit Then
                If Me.m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                WW_InTrans = True
            End If

            '-----------------------------
            '   発注ヘッダー(発注データヘッダー）の更新
            '-----------------------------
            WK_Ret = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The caller's CNTER is compared with the stored one; -1, the Initialize value, skips
            ' the check. -100 means another save raised the counter since this slip was read, -150
            ' that the header is gone; both stop the call before anything is written.
            If WK_Ret = -100 OrElse WK_Ret = -150 Then
                WW_Ret = WK_Ret
                Exit Try
            ElseIf WK_Ret <> C_NORMAL Then
                Exit Try
            End If

            ' The header is rewritten before the lines, and its TOTAL_KIN and LINE_CNT come only
            ' from lines marked Add or Upd in this structure, so a line left at Skip adds nothing
            ' to the stored totals.
            WK_Ret = Update_D21_HTU_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If WK_Ret <> C_NORMAL Then
                Exit Try
            End If

            '-----------------------------
            '   発注ボディー(発注データボディ）の更新
            '-----------------------------
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Lines are handled one by one in list order; the first failure ends the call, and
                ' with PI_CanCommit True the earlier lines are rolled back with it.
                Select Case PI_HdStruct.Bd(i).KousinSiji
                    Case CLS_D21_Htu.enmKouSiji.Add
                        WK_Ret = Insert_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO,
                                   PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                        If WK_Ret <> C_NORMAL Then
                            Exit Try
                        End If

                        '2019/02/08　ADD　明細行が他の発注に紐付いている発注-受注紐付の場合、紐付発注伝票Noを更新
                        If PI_HdStruct.Bd(i).DOUJIHTU_JDATA_NO <> 0 AndAlso PI_HdStruct.Bd(i).DOUJIHTU_JMEI_SEQ <> 0 AndAlso '既存の紐付がある場合の制御
                            PI_HdStruct.Bd(i).DOUJIHTU_JDATA_NO = PI_HdStruct.Bd(i).JDATA_NO AndAlso PI_HdStruct.Bd(i).DOUJIHTU_JMEI_SEQ = PI_HdStruct.Bd(i).JMEI_SEQ Then
                            WK_Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(i).JDATA_NO, PI_HdStruct.Bd(i).JMEI_SEQ,
                                                       PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO, PI_MntYmd, PO_ErrMsg)
                            If WK_Ret <> C_NORMAL Then
                                Exit Try
                            End If
                        End If

                    ' Upd lines do not re-link order lines; only Add lines run the DOUJIHTU check.
                    Case CLS_D21_Htu.enmKouSiji.Upd
                        ' Found by HDATA_NO and HMEI_SEQ; a line whose row has vanished gives the
                        ' zero-row error and -255, not -150.
                        WK_Ret = Update_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.HTU_NO,
                                   PI_HdStruct.Bd(i), PI_MntYmd, PO_ErrMsg)
                        If WK_Ret <> C_NORMAL Then
                            Exit Try
                        End If
                    Case CLS_D21_Htu.enmKouSiji.Del
                        ' Deletes only the row with this HMEI_SEQ; -1 is Delete_D22_HTU_BD's "all
                        ' lines" value, so a line carrying -1 would remove every line of the slip.
                        WK_Ret = Delete_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, PI_HdStruct.Bd(i).HMEI_SEQ)
                        If WK_Ret <> C_NORMAL Then
                            Exit Try
                        End If
                End Select

            Next

            '-----------------------------
            '   発注ヘッダー履歴(発注データヘッダー_log）の作成
            '-----------------------------
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' Logged after the changes, so the log copies the slip as saved, with LOG_FL set
                ' from genmLogKbn.Update.
                WK_Ret = Insert_DR21_HTU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If WK_Ret <> C_NORMAL Then
                    Exit Try
                End If

                '-----------------------------
                '   発注ボディー履歴(発注データボディ_log）の作成
                '-----------------------------
                WK_Ret = Insert_DR22_HTU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If WK_Ret <> C_NORMAL Then
                    Exit Try
                End If
            End If

            If PI_CanCommit Then
                Call Me.m_Com01.Commit()
                WW_InTrans = False
            End If

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        Finally
            If PI_CanCommit Then
                If WW_InTrans = True Then
                    Call Me.m_Com01.RollBack()
                    WW_InTrans = False
                End If
            End If
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 伝票を削除する
    ''' </summary>
    ''' <param name="PI_HdStruct">発注情報ヘッダー</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PI_CanCommit">TRUEの時にはこのメソッド内で更新処理をコミットする</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                     ByVal PI_MntYmd As String, ByVal PI_CanCommit As Boolean,
                                     ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "DeleteOneDenpyo"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Removes a slip and everything hanging off it: header, all lines, all receipt-history
        ' rows, and the slip's numbers on any order lines that point to it. Only KAISYA_CD,
        ' HDATA_NO, CNTER and JDATA_NO of PI_HdStruct are used; the lines in Bd play no part.
        ' There is no validation step, so the transaction starts at once.
        Dim WK_Ret As Integer
        Dim WW_InTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            If PI_CanCommit Then
                If Me.m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                WW_InTrans = True
            End If

            '-----------------------------
            '   発注ヘッダー(発注データヘッダー）のロック
            '-----------------------------
            WK_Ret = Lock_D21_HTU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The same counter check as an update: a slip changed or deleted elsewhere since it
            ' was read is not removed.
            If WK_Ret = -100 OrElse WK_Ret = -150 Then
                WW_Ret = WK_Ret
                Exit Try
            ElseIf WK_Ret <> C_NORMAL Then
                Exit Try
            End If

            '-----------------------------
            '   発注ヘッダー履歴(発注データヘッダー_log）の作成
            '-----------------------------
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                ' The logs come before the deletes because they are copied from the rows about to
                ' be removed; run after the deletes they would copy nothing.
                WK_Ret = Insert_DR21_HTU_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If WK_Ret <> C_NORMAL Then
                    Exit Try
                End If

                '-----------------------------
                '   発注ボディー履歴(発注データボディ_log）の作成
                '-----------------------------
                WK_Ret = Insert_DR22_HTU_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If WK_Ret <> C_NORMAL Then
                    Exit Try
                End If
            End If

            '-----------------------------
            '   発注ヘッダー(発注データヘッダー）の削除
            '-----------------------------
            WK_Ret = Delete_D21_HTU_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg)
            ' Delete_D21_HTU_HD does not count affected rows, but the lock above has already shown
            ' the header exists.
            If WK_Ret <> C_NORMAL Then
                Exit Try
            End If

            '-----------------------------
            '   発注ボディー(発注データボディ）の削除
            '-----------------------------
            WK_Ret = Delete_D22_HTU_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg)
            ' Called without HMEI_SEQ, so every line of the slip is removed.
            If WK_Ret <> C_NORMAL Then
                Exit Try
            End If

            '-----------------------------
            '   発注入荷履歴(発注入荷履歴）の削除
            '-----------------------------
            WK_Ret = Delete_D23_HTU_NYUUKA_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PO_ErrMsg)
            ' Receipt history goes with the slip, so no history row is left pointing at a missing
            ' header.
            If WK_Ret <> C_NORMAL Then
                Exit Try
            End If

            '-----------------------------
            '   受注との紐付強制クリア
            '   削除対象Noの発注伝票Noがある受注データボディーをクリア
            '-----------------------------
            WK_Ret = Update_D07_JYU_BD_DoujiHtuNoClear(PI_HdStruct.KAISYA_CD, PI_HdStruct.HDATA_NO, PI_HdStruct.JDATA_NO, PI_MntYmd, PO_ErrMsg)
            ' Order lines are found by the HDATA_NO they hold, not by JDATA_NO, which is only used
            ' in messages; links from any order are cleared, and finding none is still success.
            If WK_Ret <> C_NORMAL Then
                Exit Try
            End If

            If PI_CanCommit Then
                Call Me.m_Com01.Commit()
                WW_InTrans = False
            End If

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        Finally
            If PI_CanCommit Then
                If WW_InTrans = True Then
                    Call Me.m_Com01.RollBack()
                    WW_InTrans = False
                End If
            End If
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 受注データヘッダーのロック
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_OldCnter">[省略可]排他制御切り番（更新時チェック）</param>
    ''' <returns>処理が正常に行われたかを返す　正常：0 / 他端末更新済みエラー：-100 / 対象データなし：-150</returns>
    ''' <remarks></remarks>
    Private Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Lock_D06_JYU_HD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Locks one order header row and, when PI_OldCnter is not -1, compares its CNTER with the
        ' value the caller loaded. Returns C_NORMAL, -100 for a changed counter, -150 when the row
        ' is missing, and -255 for lock or read errors.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim WW_sSQL As String
        Dim WW_DS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            WW_sSQL = ""
            ' UPDLOCK (SQL Server) holds an update lock on the row until the surrounding
            ' transaction ends, so other transactions that also take UPDLOCK or write the row wait
            ' until then; outside a transaction the lock ends with the statement.
            WW_sSQL &= "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            WW_sSQL &= "WHERE "
            WW_sSQL &= " JDATA_NO = " & CStr(PI_JDataNo) & " AND "
            WW_sSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            WW_DS = New DataSet
            WW_Com01Err = Me.m_Com01.ExecuteAdapter(WW_sSQL, WW_DS, "")

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                    '外部コードで更新された場合のチェック
                    If PI_OldCnter = -1 Then    '排他制御をかけない場合
                    Else
                        ' Example: the caller loaded CNTER 5; another client saved and raised it
                        ' to 6; the comparison fails and -100 is returned.
                        If CInt(WW_DS.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            WW_Ret = -100
                            PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbNewLine _
                               & "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                            Exit Try
                        End If
                    End If
                Case Com01Def.Com01Err.Inv
                    '該当無し
                    WW_Ret = -150
                    PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" & vbNewLine _
                               & "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
                ' A lock error gets its own message but returns -255, unlike the -100 and -150
                ' cases.
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbNewLine _
                               & "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbNewLine _
                               & "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        Finally
            Try
                If (WW_DS Is Nothing) = False Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return WW_Ret
    End Function

    ''' <summary>
    ''' 発注データヘッダーのロック
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_OldCnter">[省略可]排他制御切り番（更新時チェック）</param>
    ''' <returns>処理が正常に行われたかを返す　正常：0 / 他端末更新済みエラー：-100 / 対象データなし：-150</returns>
    ''' <remarks></remarks>
    Public Function Lock_D21_HTU_HD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Lock_D21_HTU_HD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' The same lock-and-compare as Lock_D06_JYU_HD, on the purchase-order header;
        ' UpdateOneDenpyo and DeleteOneDenpyo call it first, and it is public so callers can take
        ' the lock before their own writes.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim WW_sSQL As String
        Dim WW_DS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            WW_sSQL = ""
            WW_sSQL &= "SELECT CNTER FROM D21_HTU_HD WITH (UPDLOCK) "
            WW_sSQL &= "WHERE "
            WW_sSQL &= " HDATA_NO = " & CStr(PI_HDataNo) & " AND "
            WW_sSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            WW_DS = New DataSet
            WW_Com01Err = Me.m_Com01.ExecuteAdapter(WW_sSQL, WW_DS, "")

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                    '外部コードで更新された場合のチェック
                    If PI_OldCnter = -1 Then    '排他制御をかけない場合
                    Else
                        ' Example: the slip was read with CNTER 2 and has since been saved once
                        ' elsewhere, making it 3, so -100 is returned and nothing is written.
                        If CInt(WW_DS.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            WW_Ret = -100
                            PO_ErrMsg = "対象の発注データに対して他端末もしくは自端末から更新処理が行われています。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                            Exit Try
                        End If
                    End If
                Case Com01Def.Com01Err.Inv
                    '該当無し
                    WW_Ret = -150
                    ' A missing row is reported as deleted elsewhere, since the caller loaded it
                    ' earlier.
                    PO_ErrMsg = "対象の発注データは他端末もしくは自端末により削除されています。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の発注データのロックに失敗しました。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        Finally
            Try
                If (WW_DS Is Nothing) = False Then
                    WW_DS.Dispose()
                    WW_DS = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 受注データヘッダーの更新
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Update_D06_JYU_HD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer,
                                    ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Update_D06_JYU_HD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Raises only the order header's counter, no other column, so clients holding the old
        ' counter get -100 at their next lock. Zero affected rows is treated as an error.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim WW_iCnt As Integer

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            Dim WW_sSQL As String = ""
            WW_sSQL = ""
            WW_sSQL &= "UPDATE D06_JYU_HD SET "
            ' Computed in SQL from the stored value, not from any counter the caller holds.
            WW_sSQL &= " CNTER = (CNTER + 1) "
            WW_sSQL &= "WHERE "
            WW_sSQL &= " JDATA_NO = " & CStr(PI_JDataNo) & " AND "
            WW_sSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            WW_Com01Err = Me.m_Com01.RunSql(WW_sSQL, WW_iCnt)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                    If WW_iCnt = 0 Then
                        '更新するデータがない場合  ※既にロック済みの為矛盾あり
                        PO_ErrMsg = "更新データがありませんでした。" & vbNewLine _
                                   & "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine _
                               & "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
                Case Else
                    '更新時エラー
                    PO_ErrMsg = "受注データヘッダの更新に失敗しました。" & vbNewLine _
                               & "(受注データヘッダ　データNo[" & CStr(PI_JDataNo) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 受注データボディの発注情報更新
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_JDataNo">受注データNo　※キー</param>
    ''' <param name="PI_JMeiSeq">明細SEQ　　　※キー</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PI_HtuNo">発注伝票Ｎｏ</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Update_D07_JYU_BD(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer, ByVal PI_JMeiSeq As Integer,
                                      ByVal PI_HDataNo As Integer, ByVal PI_HtuNo As String,
                                      ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Update_D07_JYU_BD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Writes a slip's HDATA_NO and HTU_NO into one order line picked by JDATA_NO and JMEI_SEQ,
        ' stamps MNT_YMD and CHG_YMD with PI_MntYmd and INPMAN with the current user, and raises
        ' that line's CNTER. Zero affected rows is an error.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim WW_iCnt As Integer

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            Dim WW_sSQL As String = ""
            WW_sSQL = ""
            WW_sSQL &= "UPDATE D07_JYU_BD SET "
            WW_sSQL &= " HDATA_NO = " & CStr(PI_HDataNo) & ", "
            ' Padded to nine characters, the same form used in D21 and D22.
            WW_sSQL &= " HTU_NO = '" & Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False) & "', "
            WW_sSQL &= " MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', "
            WW_sSQL &= " CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', "
            WW_sSQL &= " INPMAN = '" & FK01.gstrInpMan & "', "
            WW_sSQL &= " CNTER = (CNTER + 1) "
            WW_sSQL &= "WHERE "
            WW_sSQL &= " JDATA_NO = " & CStr(PI_JDataNo) & " AND "
            WW_sSQL &= " JMEI_SEQ = " & CStr(PI_JMeiSeq) & " AND "
            WW_sSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            WW_Com01Err = Me.m_Com01.RunSql(WW_sSQL, WW_iCnt)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                    If WW_iCnt = 0 Then
                        '更新するデータがない場合  ※既にロック済みの為矛盾あり
                        PO_ErrMsg = "更新データがありませんでした。" & vbNewLine _
                                   & "(受注データボディ　データNo[" & CStr(PI_JDataNo) & "]　明細SEQ[" & CStr(PI_JMeiSeq) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine _
                               & "(受注データボディ　データNo[" & CStr(PI_JDataNo) & "]　明細SEQ[" & CStr(PI_JMeiSeq) & "])"
                    Exit Try
                Case Else
                    '更新時エラー
                    PO_ErrMsg = "受注データボディの更新に失敗しました。" & vbNewLine _
                               & "(受注データボディ　データNo[" & CStr(PI_JDataNo) & "]　明細SEQ[" & CStr(PI_JMeiSeq) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 受注データボディの同時発注番号(発注データNo)クリア
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">削除なされる発注データNo　※キー</param>
    ''' <param name="PI_JDataNo">メッセージ表示用受注データNo</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Update_D07_JYU_BD_DoujiHtuNoClear(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer, ByVal PI_JDataNo As Integer,
                                      ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Update_D07_JYU_BD_DoujiHtuNoClear"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Reverses Update_D07_JYU_BD for every order line holding PI_HDataNo: HDATA_NO becomes 0
        ' and HTU_NO empty, timestamps and user are updated and CNTER is raised.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim WW_iCnt As Integer

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            Dim WW_sSQL As String = ""
            WW_sSQL = ""
            WW_sSQL &= "UPDATE D07_JYU_BD SET "
            WW_sSQL &= " HDATA_NO = 0, "
            WW_sSQL &= " HTU_NO = '', "
            WW_sSQL &= " MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', "
            WW_sSQL &= " CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', "
            WW_sSQL &= " INPMAN = '" & FK01.gstrInpMan & "', "
            WW_sSQL &= " CNTER = (CNTER + 1) "
            WW_sSQL &= "WHERE "
            ' Selects by the slip's data number, so it reaches order lines of any order, whichever
            ' JDATA_NO the caller passed.
            WW_sSQL &= " HDATA_NO = " & CStr(PI_HDataNo) & " AND "
            WW_sSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            WW_Com01Err = Me.m_Com01.RunSql(WW_sSQL, WW_iCnt)

            Select Case WW_Com01Err
                ' No row-count check here, so a slip with no linked order lines still deletes
                ' cleanly.
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine _
                               & "(受注データボディ　データNo[" & CStr(PI_JDataNo) & "]　" & ")"
                    Exit Try
                Case Else
                    '更新時エラー
                    PO_ErrMsg = "受注データボディの更新に失敗しました。" & vbNewLine _
                               & "(受注データボディ　データNo[" & CStr(PI_JDataNo) & "]　" & ")"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 発注データヘッダーへの伝票追加
    ''' </summary>
    ''' <param name="PI_HdStruct">単価一括変更 データ構造体I</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Insert_D21_HTU_HD(ByRef PI_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                    ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Insert_D21_HTU_HD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Inserts the header row from the structure, with TOTAL_KIN and LINE_CNT computed from its
        ' lines, MNT_PG_ID and MNT_PC_NM from the running program and terminal, all three
        ' timestamps set to PI_MntYmd, and CNTER 0. It must run after numbering, since HDATA_NO is
        ' the key.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim SB_W As New StringBuilder

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            SB_W.Length = 0
            SB_W.AppendLine("INSERT INTO D21_HTU_HD (")
            SB_W.AppendLine(" KAISYA_CD, ")
            SB_W.AppendLine(" HDATA_NO, ")
            SB_W.AppendLine(" HTU_NO, ")
            SB_W.AppendLine(" JDATA_NO, ")
            SB_W.AppendLine(" JYU_NO, ")
            SB_W.AppendLine(" SETL_YMD, ")
            SB_W.AppendLine(" DEN_YMD, ")
            SB_W.AppendLine(" NOUKI_YMD, ")
            SB_W.AppendLine(" TIKU_CD, ")
            SB_W.AppendLine(" SIRSK_CD, ")
            SB_W.AppendLine(" SIRSK_NM1, ")
            SB_W.AppendLine(" SIRSK_NM2, ")
            SB_W.AppendLine(" GOTANTOU, ")
            SB_W.AppendLine(" GENKAKE_FL, ")
            SB_W.AppendLine(" TAX_PROC_FL, ")
            SB_W.AppendLine(" TAN_CD, ")
            SB_W.AppendLine(" BUKA_CD, ")
            SB_W.AppendLine(" JIGYOU_CD, ")
            SB_W.AppendLine(" KENMEI, ")
            SB_W.AppendLine(" CHOKUSO_CD, ")
            SB_W.AppendLine(" CHOKUSO_NM1, ")
            SB_W.AppendLine(" CHOKUSO_NM2, ")
            SB_W.AppendLine(" POST_NO, ")
            SB_W.AppendLine(" ADR1, ")
            SB_W.AppendLine(" ADR2, ")
            SB_W.AppendLine(" ADR3, ")
            SB_W.AppendLine(" ADR4, ")
            SB_W.AppendLine(" TELNO, ")
            SB_W.AppendLine(" FAXNO, ")
            SB_W.AppendLine(" TEKI_CD, ")
            SB_W.AppendLine(" TEKI_NM1, ")
            SB_W.AppendLine(" TEKI_NM2, ")
            SB_W.AppendLine(" TUKA_CD, ")
            SB_W.AppendLine(" RATE, ")
            SB_W.AppendLine(" SHIP_VIA, ")
            SB_W.AppendLine(" MEMO, ")
            SB_W.AppendLine(" FILE_PATH, ")
            SB_W.AppendLine(" DENHA_FL, ")
            SB_W.AppendLine(" DENHA_GAI_FL, ")
            SB_W.AppendLine(" IMPORT_FL, ")
            SB_W.AppendLine(" TOTAL_KIN, ")
            SB_W.AppendLine(" LINE_CNT, ")
            SB_W.AppendLine(" MNT_PG_ID, ")
            SB_W.AppendLine(" MNT_PC_NM, ")
            SB_W.AppendLine(" TRK_YMD, ")
            SB_W.AppendLine(" MNT_YMD, ")
            SB_W.AppendLine(" CHG_YMD, ")
            SB_W.AppendLine(" INPMAN, ")
            SB_W.AppendLine(" CNTER ")
            SB_W.AppendLine(") VALUES (")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "', ")
            SB_W.AppendLine(" " & CStr(PI_HdStruct.HDATA_NO) & ", ")
            ' HTU_NO and JYU_NO are padded to nine characters; a slip without order link stores
            ' JYU_NO as nine spaces.
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            SB_W.AppendLine(" " & CStr(PI_HdStruct.JDATA_NO) & ", ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.NOUKI_YMD, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.TIKU_CD, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.SIRSK_CD, False) & "', ")
            ' Name and free-text fields get the N prefix so they are written as Unicode literals;
            ' code fields are plain literals.
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM1, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM2, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            ' Enum fields are written as their numbers.
            SB_W.AppendLine(" " & CStr(PI_HdStruct.GENKAKE_FL) & ", ")
            SB_W.AppendLine(" " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.CHOKUSO_CD, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.CHOKUSO_NM1, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.CHOKUSO_NM2, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR3, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.ADR4, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.TUKA_CD, False) & "', ")
            SB_W.AppendLine(" " & CStr(PI_HdStruct.RATE) & ", ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            SB_W.AppendLine(" N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            SB_W.AppendLine(" " & CStr(PI_HdStruct.DENHA_FL) & ", ")
            SB_W.AppendLine(" " & CStr(PI_HdStruct.DENHA_GAI_FL) & ", ")
            SB_W.AppendLine(" " & CStr(PI_HdStruct.IMPORT_FL) & ", ")

            '   TOTAL_KIN/LINE_CNT......
            Dim WW_TOTAL_KIN As Decimal = 0
            Dim WW_LINE_CNT As Integer = 0
            ' Only Add and Upd lines whose DelChk is False count. Example: an Add line with ZEIOFF
            ' 1000 and IKKATUZEI 100, an Upd line with ZEIOFF 500 and IKKATUZEI 0, and a Skip line
            ' with ZEIOFF 700 give TOTAL_KIN 1600.
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji = CLS_D21_Htu.enmKouSiji.Add Or
                    PI_HdStruct.Bd(i).KousinSiji = CLS_D21_Htu.enmKouSiji.Upd Then
                    '   TOTAL_KIN
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        WW_TOTAL_KIN += PI_HdStruct.Bd(i).ZEIOFF + PI_HdStruct.Bd(i).IKKATUZEI
                    End If
                    '   LINE_CNT
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        ' Lines with DENKU_CD 995, 996 or 997 always count; any other line counts
                        ' only when LINE_NO is below FK01.gunyNEBIKI_LAST_LINE_NO. Example with
                        ' that limit at 100: a line at LINE_NO 100 with DENKU_CD "001" is not
                        ' counted, the same line with "996" is.
                        If PI_HdStruct.Bd(i).DENKU_CD = "995" _
                            Or PI_HdStruct.Bd(i).DENKU_CD = "997" _
                            Or PI_HdStruct.Bd(i).DENKU_CD = "996" Then

                            WW_LINE_CNT += 1
                        ElseIf PI_HdStruct.Bd(i).LINE_NO < FK01.gunyNEBIKI_LAST_LINE_NO Then

                            WW_LINE_CNT += 1
                        End If
                    End If
                End If
            Next

            SB_W.AppendLine(" " & CStr(WW_TOTAL_KIN) & ", ")
            SB_W.AppendLine(" " & CStr(WW_LINE_CNT) & ", ")
            SB_W.AppendLine(" '" & Com06_ForSql(FK01.gstrPgID, False) & "', ")
            SB_W.AppendLine(" N'" & FK01.gstrTanmatuName & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            SB_W.AppendLine(" '" & Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")
            ' New headers start at counter 0; each later Update_D21_HTU_HD raises it by one.
            SB_W.AppendLine(" " & CStr(0) & " ")
            SB_W.AppendLine(") ")

            WW_Com01Err = Me.m_Com01.RunSql(SB_W.ToString, 0)

            ' PrKeyErr means a header with the assigned HDATA_NO already exists.
            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                Case Com01Def.Com01Err.PrKeyErr
                    'キー重複
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
                Case Else
                    '追加時エラー
                    PO_ErrMsg = "発注データヘッダの追加に失敗しました。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 発注データヘッダーの更新
    ''' </summary>
    ''' <param name="PI_HdStruct">単価一括変更 データ構造体I</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Update_D21_HTU_HD(ByRef PI_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                    ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Update_D21_HTU_HD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Rewrites every editable header column from the structure, recomputes TOTAL_KIN and
        ' LINE_CNT by the same rules as the insert, and raises CNTER. KAISYA_CD, HDATA_NO and
        ' TRK_YMD are not changed, and IMPORT_FL, written on insert, is left as stored.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim WW_iCnt As Integer
        Dim SB_W As New StringBuilder

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            SB_W.Length = 0
            SB_W.AppendLine("UPDATE D21_HTU_HD SET ")
            SB_W.AppendLine(" HTU_NO = '" & Com06_ForSql(PI_HdStruct.HTU_NO.Trim.PadLeft(9), False) & "', ")
            ' Changing JDATA_NO here does not touch the order header's counter or any order line;
            ' only the insert path does that.
            SB_W.AppendLine(" JDATA_NO = " & CStr(PI_HdStruct.JDATA_NO) & ", ")
            SB_W.AppendLine(" JYU_NO = '" & Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            SB_W.AppendLine(" SETL_YMD = '" & Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ")
            SB_W.AppendLine(" DEN_YMD = '" & Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ")
            SB_W.AppendLine(" NOUKI_YMD = '" & Com06_ForSql(PI_HdStruct.NOUKI_YMD, False) & "', ")
            SB_W.AppendLine(" TIKU_CD = '" & Com06_ForSql(PI_HdStruct.TIKU_CD, False) & "', ")
            SB_W.AppendLine(" SIRSK_CD = '" & Com06_ForSql(PI_HdStruct.SIRSK_CD, False) & "', ")
            SB_W.AppendLine(" SIRSK_NM1 = N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM1, False) & "', ")
            SB_W.AppendLine(" SIRSK_NM2 = N'" & Com06_ForSql(PI_HdStruct.SIRSK_NM2, False) & "', ")
            SB_W.AppendLine(" GOTANTOU = N'" & Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ")
            SB_W.AppendLine(" GENKAKE_FL = " & CStr(PI_HdStruct.GENKAKE_FL) & ", ")
            SB_W.AppendLine(" TAX_PROC_FL = " & CStr(PI_HdStruct.TAX_PROC_FL) & ", ")
            SB_W.AppendLine(" TAN_CD = '" & Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ")
            SB_W.AppendLine(" BUKA_CD = '" & Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ")
            SB_W.AppendLine(" JIGYOU_CD = '" & Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ")
            SB_W.AppendLine(" KENMEI = N'" & Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ")
            SB_W.AppendLine(" CHOKUSO_CD = '" & Com06_ForSql(PI_HdStruct.CHOKUSO_CD, False) & "', ")
            SB_W.AppendLine(" CHOKUSO_NM1 = N'" & Com06_ForSql(PI_HdStruct.CHOKUSO_NM1, False) & "', ")
            SB_W.AppendLine(" CHOKUSO_NM2 = N'" & Com06_ForSql(PI_HdStruct.CHOKUSO_NM2, False) & "', ")
            SB_W.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ")
            SB_W.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_HdStruct.ADR1, False) & "', ")
            SB_W.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_HdStruct.ADR2, False) & "', ")
            SB_W.AppendLine(" ADR3 = N'" & Com06_ForSql(PI_HdStruct.ADR3, False) & "', ")
            SB_W.AppendLine(" ADR4 = N'" & Com06_ForSql(PI_HdStruct.ADR4, False) & "', ")
            SB_W.AppendLine(" TELNO = N'" & Com06_ForSql(PI_HdStruct.TELNO, False) & "', ")
            SB_W.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ")
            SB_W.AppendLine(" TEKI_CD = '" & Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ")
            SB_W.AppendLine(" TEKI_NM1 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ")
            SB_W.AppendLine(" TEKI_NM2 = N'" & Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ")
            SB_W.AppendLine(" TUKA_CD = '" & Com06_ForSql(PI_HdStruct.TUKA_CD, False) & "', ")
            SB_W.AppendLine(" RATE = " & CStr(PI_HdStruct.RATE) & ", ")
            SB_W.AppendLine(" SHIP_VIA = N'" & Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ")
            SB_W.AppendLine(" MEMO = N'" & Com06_ForSql(PI_HdStruct.MEMO, False) & "', ")
            SB_W.AppendLine(" FILE_PATH = N'" & Com06_ForSql(PI_HdStruct.FILE_PATH, False) & "', ")
            SB_W.AppendLine(" DENHA_FL = " & CStr(PI_HdStruct.DENHA_FL) & ", ")
            SB_W.AppendLine(" DENHA_GAI_FL = " & CStr(PI_HdStruct.DENHA_GAI_FL) & ", ")

            '   TOTAL_KIN/LINE_CNT......
            Dim WW_TOTAL_KIN As Decimal = 0
            ' Same line filter and counting rules as Insert_D21_HTU_HD, so an insert and an update
            ' of the same lines store the same totals.
            Dim WW_LINE_CNT As Integer = 0
            For i As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(i).KousinSiji = CLS_D21_Htu.enmKouSiji.Add Or
                    PI_HdStruct.Bd(i).KousinSiji = CLS_D21_Htu.enmKouSiji.Upd Then
                    '   TOTAL_KIN
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        WW_TOTAL_KIN += PI_HdStruct.Bd(i).ZEIOFF + PI_HdStruct.Bd(i).IKKATUZEI
                    End If
                    '   LINE_CNT
                    If PI_HdStruct.Bd(i).DelChk = False Then
                        If PI_HdStruct.Bd(i).DENKU_CD = "995" _
                            Or PI_HdStruct.Bd(i).DENKU_CD = "997" _
                            Or PI_HdStruct.Bd(i).DENKU_CD = "996" Then

                            WW_LINE_CNT += 1
                        ElseIf PI_HdStruct.Bd(i).LINE_NO < FK01.gunyNEBIKI_LAST_LINE_NO Then

                            WW_LINE_CNT += 1
                        End If
                    End If
                End If
            Next

            SB_W.AppendLine(" TOTAL_KIN = " & CStr(WW_TOTAL_KIN) & ", ")
            SB_W.AppendLine(" LINE_CNT = " & CStr(WW_LINE_CNT) & ", ")
            SB_W.AppendLine(" MNT_PG_ID = '" & Com06_ForSql(FK01.gstrPgID, False) & "', ")
            SB_W.AppendLine(" MNT_PC_NM = N'" & FK01.gstrTanmatuName & "', ")
            SB_W.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            SB_W.AppendLine(" CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            SB_W.AppendLine(" INPMAN = '" & Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ")
            ' Raised in SQL, so the next Lock_D21_HTU_HD from a client holding the old value fails
            ' with -100.
            SB_W.AppendLine(" CNTER = (CNTER + 1) ")
            SB_W.AppendLine("WHERE ")
            ' Keyed by HDATA_NO plus company code, both taken from the structure.
            SB_W.AppendLine(" HDATA_NO = " & CStr(PI_HdStruct.HDATA_NO) & " AND ")
            SB_W.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "' ")

            WW_Com01Err = Me.m_Com01.RunSql(SB_W.ToString, WW_iCnt)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                    If WW_iCnt = 0 Then
                        '更新するデータがない場合  ※既にロック済みの為矛盾あり
                        PO_ErrMsg = "更新データがありませんでした。" & vbNewLine _
                                   & "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
                Case Else
                    '更新時エラー
                    PO_ErrMsg = "発注データヘッダの更新に失敗しました。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HdStruct.HDATA_NO) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 発注データヘッダーの削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Delete_D21_HTU_HD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer,
                                       ByRef PO_ErrMsg As String) As Integer
        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Delete_D21_HTU_HD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Deletes the header row by HDATA_NO and company. Affected rows are not counted, so
        ' deleting a missing header is success; DeleteOneDenpyo locks first to detect that case.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim SB_W As New StringBuilder

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            SB_W.Length = 0
            SB_W.AppendLine("DELETE FROM D21_HTU_HD ")
            SB_W.AppendLine("WHERE ")
            SB_W.AppendLine(" HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            SB_W.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            WW_Com01Err = Me.m_Com01.RunSql(SB_W.ToString, 0)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
                Case Else
                    '更新時エラー
                    PO_ErrMsg = "発注データヘッダの更新に失敗しました。" & vbNewLine _
                               & "(発注データヘッダ　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 発注データボディへの伝票追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PI_HtuNo">発注伝票Nｏ</param>
    ''' <param name="PI_BdStruct">単価一括変更 データ構造体I</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Insert_D22_HTU_BD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer,
                   ByVal PI_HtuNo As String, ByRef PI_BdStruct As CLS_D21_Htu.gtypHtuBd,
                    ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Insert_D22_HTU_BD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Inserts one line, taking the slip's data number and slip number from the arguments
        ' rather than from the line's own HDATA_NO, with all three timestamps set to PI_MntYmd and
        ' CNTER 0.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim sb_w As New StringBuilder

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            sb_w.Length = 0
            sb_w.AppendLine("INSERT INTO D22_HTU_BD (")
            sb_w.AppendLine(" KAISYA_CD, ")
            sb_w.AppendLine(" HDATA_NO, ")
            sb_w.AppendLine(" HTU_NO, ")
            sb_w.AppendLine(" HMEI_SEQ, ")
            sb_w.AppendLine(" LINE_NO, ")
            sb_w.AppendLine(" DENKU_CD, ")
            sb_w.AppendLine(" JDATA_NO, ")
            sb_w.AppendLine(" JYU_NO, ")
            sb_w.AppendLine(" JMEI_SEQ, ")
            sb_w.AppendLine(" NYUUKA_FL, ")
            sb_w.AppendLine(" SOUKO_CD, ")
            sb_w.AppendLine(" HIN_CD, ")
            sb_w.AppendLine(" HIN_NM1, ")
            sb_w.AppendLine(" KIKAKU, ")
            sb_w.AppendLine(" HIN_SYU_CD, ")
            sb_w.AppendLine(" KAZEI_CD, ")
            sb_w.AppendLine(" ZEIRIT, ")
            sb_w.AppendLine(" G_TANKA_FL, ")
            sb_w.AppendLine(" IRI_SUR, ")
            sb_w.AppendLine(" CASE_SUR, ")
            sb_w.AppendLine(" TANI_JUR, ")
            sb_w.AppendLine(" SUR, ")
            sb_w.AppendLine(" TANI_NM, ")
            sb_w.AppendLine(" JUR, ")
            sb_w.AppendLine(" TANKA, ")
            sb_w.AppendLine(" KIN, ")
            sb_w.AppendLine(" ZEIOFF, ")
            sb_w.AppendLine(" ZEI, ")
            sb_w.AppendLine(" IKKATUZEI, ")
            sb_w.AppendLine(" NOUKI_YMD, ")
            sb_w.AppendLine(" GAI_TANKA, ")
            sb_w.AppendLine(" GAI_KIN, ")
            sb_w.AppendLine(" BIKOU, ")
            sb_w.AppendLine(" BIKOU2, ")
            sb_w.AppendLine(" CHECK_MK, ")
            sb_w.AppendLine(" TRK_YMD, ")
            sb_w.AppendLine(" MNT_YMD, ")
            sb_w.AppendLine(" CHG_YMD, ")
            sb_w.AppendLine(" INPMAN, ")
            sb_w.AppendLine(" CNTER ")
            sb_w.AppendLine(") VALUES (")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_KaisyaCd, False) & "', ")
            sb_w.AppendLine(" " & CStr(PI_HDataNo) & ", ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False) & "', ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.HMEI_SEQ) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.LINE_NO) & ", ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.JDATA_NO) & ", ")
            ' A line without order link stores JYU_NO as nine spaces after padding.
            sb_w.AppendLine(" '" & Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.JMEI_SEQ) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.NYUUKA_FL) & ", ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            sb_w.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            sb_w.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.ZEIRIT) & ", ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_BdStruct.G_TANKA_FL, False) & "', ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.IRI_SUR) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.CASE_SUR) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.TANI_JUR) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.SUR) & ", ")
            sb_w.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            '   JURが桁数を超えている場合以下がエラーとなるので制限ロジック入り
            If PI_BdStruct.JUR <= 9999999D Then
                ' Weights above 9999999 are stored as 0 instead of their value, while the
                ' structure keeps the real value. Example: 12345678.5 is stored as 0, 9999999 is
                ' stored as is.
                sb_w.AppendLine(" " & CStr(PI_BdStruct.JUR) & ", ")
            Else
                sb_w.AppendLine(" 0, ")
            End If
            sb_w.AppendLine(" " & CStr(PI_BdStruct.TANKA) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.KIN) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.ZEIOFF) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.ZEI) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.IKKATUZEI) & ", ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_BdStruct.NOUKI_YMD, False) & "', ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.GAI_TANKA) & ", ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.GAI_KIN) & ", ")
            sb_w.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            sb_w.AppendLine(" N'" & Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            sb_w.AppendLine(" " & CStr(PI_BdStruct.CHECK_MK) & ", ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            ' Every new line starts at counter 0.
            sb_w.AppendLine(" " & CStr(0) & " ")
            sb_w.AppendLine(") ")

            WW_Com01Err = Me.m_Com01.RunSql(sb_w.ToString, 0)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                Case Com01Def.Com01Err.PrKeyErr
                    'キー重複
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine _
                               & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine _
                               & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
                Case Else
                    '追加時エラー
                    PO_ErrMsg = "発注データボディの追加に失敗しました。" & vbNewLine _
                               & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 発注データボディの更新
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PI_HtuNo">発注伝票Nｏ</param>
    ''' <param name="PI_BdStruct">単価一括変更 データ構造体I</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Update_D22_HTU_BD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer,
                   ByVal PI_HtuNo As String, ByRef PI_BdStruct As CLS_D21_Htu.gtypHtuBd,
                    ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Update_D22_HTU_BD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Rewrites one line found by HDATA_NO, HMEI_SEQ and company, applies the same JUR cap as
        ' the insert, and raises its CNTER. HMEI_SEQ and TRK_YMD are not changed, and the line's
        ' counter is not compared, since only the header is locked.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim WW_iCnt As Integer
        Dim sb_w As New StringBuilder

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            sb_w.Length = 0
            sb_w.AppendLine("UPDATE D22_HTU_BD SET ")
            sb_w.AppendLine(" HTU_NO = '" & Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False) & "', ")
            sb_w.AppendLine(" LINE_NO = " & CStr(PI_BdStruct.LINE_NO) & ", ")
            sb_w.AppendLine(" DENKU_CD = '" & Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', ")
            sb_w.AppendLine(" JDATA_NO = " & CStr(PI_BdStruct.JDATA_NO) & ", ")
            sb_w.AppendLine(" JYU_NO = '" & Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ")
            sb_w.AppendLine(" JMEI_SEQ = " & CStr(PI_BdStruct.JMEI_SEQ) & ", ")
            sb_w.AppendLine(" NYUUKA_FL = " & CStr(PI_BdStruct.NYUUKA_FL) & ", ")
            sb_w.AppendLine(" SOUKO_CD = '" & Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', ")
            sb_w.AppendLine(" HIN_CD = '" & Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', ")
            sb_w.AppendLine(" HIN_NM1 = N'" & Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', ")
            sb_w.AppendLine(" KIKAKU = N'" & Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', ")
            sb_w.AppendLine(" HIN_SYU_CD = '" & Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', ")
            sb_w.AppendLine(" KAZEI_CD = '" & Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', ")
            sb_w.AppendLine(" ZEIRIT = " & CStr(PI_BdStruct.ZEIRIT) & ", ")
            sb_w.AppendLine(" G_TANKA_FL = '" & Com06_ForSql(PI_BdStruct.G_TANKA_FL, False) & "', ")
            sb_w.AppendLine(" IRI_SUR = " & CStr(PI_BdStruct.IRI_SUR) & ", ")
            sb_w.AppendLine(" CASE_SUR = " & CStr(PI_BdStruct.CASE_SUR) & ", ")
            sb_w.AppendLine(" TANI_JUR = " & CStr(PI_BdStruct.TANI_JUR) & ", ")
            sb_w.AppendLine(" SUR = " & CStr(PI_BdStruct.SUR) & ", ")
            sb_w.AppendLine(" TANI_NM = N'" & Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', ")
            '   JURが桁数を超えている場合以下がエラーとなるので制限ロジック入り
            If PI_BdStruct.JUR <= 9999999D Then
                sb_w.AppendLine(" JUR = " & CStr(PI_BdStruct.JUR) & ", ")
            Else
                sb_w.AppendLine(" JUR = 0, ")
            End If
            sb_w.AppendLine(" TANKA = " & CStr(PI_BdStruct.TANKA) & ", ")
            sb_w.AppendLine(" KIN = " & CStr(PI_BdStruct.KIN) & ", ")
            sb_w.AppendLine(" ZEIOFF = " & CStr(PI_BdStruct.ZEIOFF) & ", ")
            sb_w.AppendLine(" ZEI = " & CStr(PI_BdStruct.ZEI) & ", ")
            sb_w.AppendLine(" IKKATUZEI = " & CStr(PI_BdStruct.IKKATUZEI) & ", ")
            sb_w.AppendLine(" NOUKI_YMD = '" & Com06_ForSql(PI_BdStruct.NOUKI_YMD, False) & "', ")
            sb_w.AppendLine(" GAI_TANKA = " & CStr(PI_BdStruct.GAI_TANKA) & ", ")
            sb_w.AppendLine(" GAI_KIN = " & CStr(PI_BdStruct.GAI_KIN) & ", ")
            sb_w.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_BdStruct.BIKOU, False) & "', ")
            sb_w.AppendLine(" BIKOU2 = N'" & Com06_ForSql(PI_BdStruct.BIKOU2, False) & "', ")
            sb_w.AppendLine(" CHECK_MK = " & CStr(PI_BdStruct.CHECK_MK) & ", ")
            sb_w.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb_w.AppendLine(" CHG_YMD = '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb_w.AppendLine(" INPMAN = '" & Com06_ForSql(PI_BdStruct.INPMAN, False) & "', ")
            ' Raised in SQL from the stored value.
            sb_w.AppendLine(" CNTER = (CNTER + 1) ")
            sb_w.AppendLine("WHERE ")
            sb_w.AppendLine(" HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            sb_w.AppendLine(" HMEI_SEQ = " & CStr(PI_BdStruct.HMEI_SEQ) & " AND ")
            sb_w.AppendLine(" KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            WW_Com01Err = Me.m_Com01.RunSql(sb_w.ToString, WW_iCnt)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                    If WW_iCnt = 0 Then
                        '更新するデータがない場合  ※既にロック済みの為矛盾あり
                        PO_ErrMsg = "更新データがありませんでした。" & vbNewLine _
                                   & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine _
                               & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
                Case Else
                    '更新時エラー
                    PO_ErrMsg = "発注データボディの更新に失敗しました。" & vbNewLine _
                               & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_BdStruct.HMEI_SEQ) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 発注データボディの削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PI_HMeiSeq">発注明細SEQ[省略可ー省略すればその伝票内全削除]</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Delete_D22_HTU_BD(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer,
                                       ByRef PO_ErrMsg As String, Optional ByVal PI_HMeiSeq As Integer = -1) As Integer
        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Delete_D22_HTU_BD"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Deletes one line when PI_HMeiSeq is given, or every line of the slip when it is left at
        ' -1. Zero rows deleted is success.
        Dim WW_Com01Err As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            Dim WW_sSQL As String = ""
            WW_sSQL &= "DELETE FROM D22_HTU_BD "
            WW_sSQL &= "WHERE "
            WW_sSQL &= " HDATA_NO = " & CStr(PI_HDataNo) & " AND "
            ' The HMEI_SEQ condition sits between the other two, so the AND chain stays valid
            ' whether or not it is added.
            If PI_HMeiSeq <> -1 Then
                WW_sSQL &= " HMEI_SEQ = " & CStr(PI_HMeiSeq) & " AND "
            End If
            WW_sSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            WW_Com01Err = Me.m_Com01.RunSql(WW_sSQL, 0)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    ' The message names the line, or says all lines when the whole slip was
                    ' targeted.
                    If PI_HMeiSeq <> -1 Then
                        PO_ErrMsg &= vbNewLine _
                               & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_HMeiSeq) & "])"
                    Else
                        PO_ErrMsg &= vbNewLine _
                               & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[全て])"
                    End If
                    Exit Try
                Case Else
                    '更新時エラー
                    PO_ErrMsg = "発注データボディの更新に失敗しました。"
                    If PI_HMeiSeq <> -1 Then
                        PO_ErrMsg &= vbNewLine _
                                   & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[" & CStr(PI_HMeiSeq) & "])"
                    Else
                        PO_ErrMsg &= vbNewLine _
                                   & "(発注データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[全て])"
                    End If
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 発注入荷履歴テーブルで指定発注データを消す
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Delete_D23_HTU_NYUUKA_All(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer,
                                       ByRef PO_ErrMsg As String) As Integer
        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Delete_D23_HTU_NYUUKA_All"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Deletes every receipt-history row of a slip; zero rows deleted is success.
        Dim WW_Com01Err As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            Dim WW_sSQL As String = ""
            WW_sSQL &= "DELETE FROM D23_HTU_NYUUKA "
            WW_sSQL &= "WHERE "
            WW_sSQL &= " HDATA_NO = " & CStr(PI_HDataNo) & " AND "
            WW_sSQL &= " KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' "

            WW_Com01Err = Me.m_Com01.RunSql(WW_sSQL, 0)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine _
                               & "(発注入荷履歴　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
                Case Else
                    '更新時エラー
                    PO_ErrMsg = "発注入荷履歴の更新に失敗しました。" & vbNewLine _
                               & "(発注入荷履歴　データNo[" & CStr(PI_HDataNo) & "])"
                    Exit Try
            End Select

            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function


    ''' <summary>
    ''' 発注データヘッダー履歴への伝票追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PI_LogKbn">ログ区分　1=追加、2=更新、3=削除</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Insert_DR21_HTU_HD_LOG(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer,
                                           ByVal PI_LogKbn As FKDef.genmLogKbn, ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Insert_DR21_HTU_HD_LOG"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        ' Copies the current header row into DR21_HTU_HD_LOG with INSERT ... SELECT, adding
        ' program id, terminal name and PI_LogKbn, and stamping MNT_YMD and CHG_YMD with
        ' PI_MntYmd. Because it reads the live row, it must run after an insert or update and
        ' before a delete.
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim sb_w As New StringBuilder

        'プログラムＩＤ
        '更新ボタン押下     ：起動したプログラム（D21、D31 …）

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            sb_w.Length = 0
            sb_w.AppendLine("INSERT INTO DR21_HTU_HD_LOG (")
            sb_w.AppendLine(" KAISYA_CD, ")
            sb_w.AppendLine(" HDATA_NO, ")
            sb_w.AppendLine(" HTU_NO, ")
            sb_w.AppendLine(" JDATA_NO, ")
            sb_w.AppendLine(" JYU_NO, ")
            sb_w.AppendLine(" SETL_YMD, ")
            sb_w.AppendLine(" DEN_YMD, ")
            sb_w.AppendLine(" NOUKI_YMD, ")
            sb_w.AppendLine(" TIKU_CD, ")
            sb_w.AppendLine(" SIRSK_CD, ")
            sb_w.AppendLine(" SIRSK_NM1, ")
            sb_w.AppendLine(" SIRSK_NM2, ")
            sb_w.AppendLine(" GOTANTOU, ")
            sb_w.AppendLine(" GENKAKE_FL, ")
            sb_w.AppendLine(" TAX_PROC_FL, ")
            sb_w.AppendLine(" TAN_CD, ")
            sb_w.AppendLine(" BUKA_CD, ")
            sb_w.AppendLine(" JIGYOU_CD, ")
            sb_w.AppendLine(" KENMEI, ")
            sb_w.AppendLine(" CHOKUSO_CD, ")
            sb_w.AppendLine(" CHOKUSO_NM1, ")
            sb_w.AppendLine(" CHOKUSO_NM2, ")
            sb_w.AppendLine(" POST_NO, ")
            sb_w.AppendLine(" ADR1, ")
            sb_w.AppendLine(" ADR2, ")
            sb_w.AppendLine(" ADR3, ")
            sb_w.AppendLine(" ADR4, ")
            sb_w.AppendLine(" TELNO, ")
            sb_w.AppendLine(" FAXNO, ")
            sb_w.AppendLine(" TEKI_CD, ")
            sb_w.AppendLine(" TEKI_NM1, ")
            sb_w.AppendLine(" TEKI_NM2, ")
            sb_w.AppendLine(" TUKA_CD, ")
            sb_w.AppendLine(" RATE, ")
            sb_w.AppendLine(" SHIP_VIA, ")
            sb_w.AppendLine(" MEMO, ")
            sb_w.AppendLine(" FILE_PATH, ")
            sb_w.AppendLine(" DENHA_FL, ")
            sb_w.AppendLine(" DENHA_GAI_FL, ")
            sb_w.AppendLine(" IMPORT_FL, ")
            sb_w.AppendLine(" TOTAL_KIN, ")
            sb_w.AppendLine(" LINE_CNT, ")
            sb_w.AppendLine(" MNT_PG_ID, ")
            sb_w.AppendLine(" MNT_PC_NM, ")
            sb_w.AppendLine(" LOG_FL, ")
            sb_w.AppendLine(" TRK_YMD, ")
            sb_w.AppendLine(" MNT_YMD, ")
            sb_w.AppendLine(" CHG_YMD, ")
            sb_w.AppendLine(" INPMAN, ")
            sb_w.AppendLine(" CNTER ")
            sb_w.AppendLine(") ")
            ' Values come from the stored row, not from the structure, so the log shows what the
            ' database actually holds, including the computed TOTAL_KIN and LINE_CNT.
            sb_w.AppendLine("SELECT ")
            sb_w.AppendLine(" HH.KAISYA_CD, ")
            sb_w.AppendLine(" HH.HDATA_NO, ")
            sb_w.AppendLine(" HH.HTU_NO, ")
            sb_w.AppendLine(" HH.JDATA_NO, ")
            sb_w.AppendLine(" HH.JYU_NO, ")
            sb_w.AppendLine(" HH.SETL_YMD, ")
            sb_w.AppendLine(" HH.DEN_YMD, ")
            sb_w.AppendLine(" HH.NOUKI_YMD, ")
            sb_w.AppendLine(" HH.TIKU_CD, ")
            sb_w.AppendLine(" HH.SIRSK_CD, ")
            sb_w.AppendLine(" HH.SIRSK_NM1, ")
            sb_w.AppendLine(" HH.SIRSK_NM2, ")
            sb_w.AppendLine(" HH.GOTANTOU, ")
            sb_w.AppendLine(" HH.GENKAKE_FL, ")
            sb_w.AppendLine(" HH.TAX_PROC_FL, ")
            sb_w.AppendLine(" HH.TAN_CD, ")
            sb_w.AppendLine(" HH.BUKA_CD, ")
            sb_w.AppendLine(" HH.JIGYOU_CD, ")
            sb_w.AppendLine(" HH.KENMEI, ")
            sb_w.AppendLine(" HH.CHOKUSO_CD, ")
            sb_w.AppendLine(" HH.CHOKUSO_NM1, ")
            sb_w.AppendLine(" HH.CHOKUSO_NM2, ")
            sb_w.AppendLine(" HH.POST_NO, ")
            sb_w.AppendLine(" HH.ADR1, ")
            sb_w.AppendLine(" HH.ADR2, ")
            sb_w.AppendLine(" HH.ADR3, ")
            sb_w.AppendLine(" HH.ADR4, ")
            sb_w.AppendLine(" HH.TELNO, ")
            sb_w.AppendLine(" HH.FAXNO, ")
            sb_w.AppendLine(" HH.TEKI_CD, ")
            sb_w.AppendLine(" HH.TEKI_NM1, ")
            sb_w.AppendLine(" HH.TEKI_NM2, ")
            sb_w.AppendLine(" HH.TUKA_CD, ")
            sb_w.AppendLine(" HH.RATE, ")
            sb_w.AppendLine(" HH.SHIP_VIA, ")
            sb_w.AppendLine(" HH.MEMO, ")
            sb_w.AppendLine(" HH.FILE_PATH, ")
            sb_w.AppendLine(" HH.DENHA_FL, ")
            sb_w.AppendLine(" HH.DENHA_GAI_FL, ")
            sb_w.AppendLine(" HH.IMPORT_FL, ")
            sb_w.AppendLine(" HH.TOTAL_KIN, ")
            sb_w.AppendLine(" HH.LINE_CNT, ")
            sb_w.AppendLine(" '" & Com06_ForSql(FK01.gstrPgID, False) & "', ")
            sb_w.AppendLine(" '" & FK01.gstrTanmatuName & "', ")
            ' CStr of an enum gives its underlying number, so LOG_FL receives the numeric code as
            ' text.
            sb_w.AppendLine(" '" & CStr(PI_LogKbn) & "', ")
            ' TRK_YMD is copied so the log keeps the time the slip was first registered.
            sb_w.AppendLine(" HH.TRK_YMD, ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            ' For a delete the current user is logged, since the row's INPMAN names whoever last
            ' saved it; for an insert or update the row's own INPMAN is kept.
            If PI_LogKbn = genmLogKbn.Delete Then
                sb_w.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                sb_w.AppendLine(" HH.INPMAN, ")
            End If
            ' The log keeps the row's counter as it stood when the log was written.
            sb_w.AppendLine(" HH.CNTER ")
            sb_w.AppendLine("FROM ")
            sb_w.AppendLine(" D21_HTU_HD AS HH ")
            sb_w.AppendLine("WHERE ")
            ' If no header row matches, the SELECT returns nothing and the INSERT adds no row.
            sb_w.AppendLine(" HH.HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            sb_w.AppendLine(" HH.KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            WW_Com01Err = Me.m_Com01.RunSql(sb_w.ToString, 0)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                Case Com01Def.Com01Err.PrKeyErr
                    'キー重複
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine _
                               & "(発注履歴データヘッダ　データNo[" & CStr(PI_HDataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine _
                               & "(発注履歴データヘッダ　データNo[" & CStr(PI_HDataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Else
                    '追加時エラー
                    PO_ErrMsg = "発注履歴データヘッダの追加に失敗しました。" & vbNewLine _
                               & "(発注履歴データヘッダ　データNo[" & CStr(PI_HDataNo) & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select


            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

    ''' <summary>
    ''' 発注データボディー履歴（全て）への伝票追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HDataNo">発注データNo</param>
    ''' <param name="PI_LogKbn">ログ区分　1=追加、2=更新、3=削除</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理が正常に行われたかを返す　正常：C_NORMAL </returns>
    ''' <remarks></remarks>
    Public Function Insert_DR22_HTU_BD_LOG_All(ByVal PI_KaisyaCd As String, ByVal PI_HDataNo As Integer,
                                           ByVal PI_LogKbn As FKDef.genmLogKbn, ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer

        '--------------
        '   定数宣言
        '--------------
        Const THIS_METHOD_NAME As String = "Insert_DR22_HTU_BD_LOG_All"
        '--------------
        '   変数定義
        '--------------
        Dim WW_Ret As Integer = -255
        Dim WW_Com01Err As Com01Def.Com01Err
        Dim sb_w As New StringBuilder

        Try
            PO_ErrMsg = ""

            '-----------------------------
            '   更新処理SQL文作成
            '-----------------------------
            sb_w.Length = 0
            ' Copies every D22 row of the slip into DR22_HTU_BD_LOG in one statement, one log row
            ' per line, with the same timestamp and INPMAN rules as the header log.
            sb_w.AppendLine("INSERT INTO DR22_HTU_BD_LOG (")
            sb_w.AppendLine(" KAISYA_CD, ")
            sb_w.AppendLine(" HDATA_NO, ")
            sb_w.AppendLine(" HTU_NO, ")
            sb_w.AppendLine(" HMEI_SEQ, ")
            sb_w.AppendLine(" LINE_NO, ")
            sb_w.AppendLine(" DENKU_CD, ")
            sb_w.AppendLine(" JDATA_NO, ")
            sb_w.AppendLine(" JYU_NO, ")
            sb_w.AppendLine(" JMEI_SEQ, ")
            sb_w.AppendLine(" NYUUKA_FL, ")
            sb_w.AppendLine(" SOUKO_CD, ")
            sb_w.AppendLine(" HIN_CD, ")
            sb_w.AppendLine(" HIN_NM1, ")
            sb_w.AppendLine(" KIKAKU, ")
            sb_w.AppendLine(" HIN_SYU_CD, ")
            sb_w.AppendLine(" KAZEI_CD, ")
            sb_w.AppendLine(" ZEIRIT, ")
            sb_w.AppendLine(" G_TANKA_FL, ")
            sb_w.AppendLine(" IRI_SUR, ")
            sb_w.AppendLine(" CASE_SUR, ")
            sb_w.AppendLine(" TANI_JUR, ")
            sb_w.AppendLine(" SUR, ")
            sb_w.AppendLine(" TANI_NM, ")
            sb_w.AppendLine(" JUR, ")
            sb_w.AppendLine(" TANKA, ")
            sb_w.AppendLine(" KIN, ")
            sb_w.AppendLine(" ZEIOFF, ")
            sb_w.AppendLine(" ZEI, ")
            sb_w.AppendLine(" IKKATUZEI, ")
            sb_w.AppendLine(" NOUKI_YMD, ")
            sb_w.AppendLine(" GAI_TANKA, ")
            sb_w.AppendLine(" GAI_KIN, ")
            sb_w.AppendLine(" BIKOU, ")
            sb_w.AppendLine(" BIKOU2, ")
            sb_w.AppendLine(" CHECK_MK, ")
            sb_w.AppendLine(" TRK_YMD, ")
            sb_w.AppendLine(" MNT_YMD, ")
            sb_w.AppendLine(" CHG_YMD, ")
            sb_w.AppendLine(" INPMAN, ")
            sb_w.AppendLine(" CNTER ")
            sb_w.AppendLine(") ")
            sb_w.AppendLine("SELECT ")
            sb_w.AppendLine(" HB.KAISYA_CD, ")
            sb_w.AppendLine(" HB.HDATA_NO, ")
            sb_w.AppendLine(" HB.HTU_NO, ")
            sb_w.AppendLine(" HB.HMEI_SEQ, ")
            sb_w.AppendLine(" HB.LINE_NO, ")
            sb_w.AppendLine(" HB.DENKU_CD, ")
            sb_w.AppendLine(" HB.JDATA_NO, ")
            sb_w.AppendLine(" HB.JYU_NO, ")
            sb_w.AppendLine(" HB.JMEI_SEQ, ")
            sb_w.AppendLine(" HB.NYUUKA_FL, ")
            sb_w.AppendLine(" HB.SOUKO_CD, ")
            sb_w.AppendLine(" HB.HIN_CD, ")
            sb_w.AppendLine(" HB.HIN_NM1, ")
            sb_w.AppendLine(" HB.KIKAKU, ")
            sb_w.AppendLine(" HB.HIN_SYU_CD, ")
            sb_w.AppendLine(" HB.KAZEI_CD, ")
            sb_w.AppendLine(" HB.ZEIRIT, ")
            sb_w.AppendLine(" HB.G_TANKA_FL, ")
            sb_w.AppendLine(" HB.IRI_SUR, ")
            sb_w.AppendLine(" HB.CASE_SUR, ")
            sb_w.AppendLine(" HB.TANI_JUR, ")
            sb_w.AppendLine(" HB.SUR, ")
            sb_w.AppendLine(" HB.TANI_NM, ")
            sb_w.AppendLine(" HB.JUR, ")
            sb_w.AppendLine(" HB.TANKA, ")
            sb_w.AppendLine(" HB.KIN, ")
            sb_w.AppendLine(" HB.ZEIOFF, ")
            sb_w.AppendLine(" HB.ZEI, ")
            sb_w.AppendLine(" HB.IKKATUZEI, ")
            sb_w.AppendLine(" HB.NOUKI_YMD, ")
            sb_w.AppendLine(" HB.GAI_TANKA, ")
            sb_w.AppendLine(" HB.GAI_KIN, ")
            sb_w.AppendLine(" HB.BIKOU, ")
            sb_w.AppendLine(" HB.BIKOU2, ")
            sb_w.AppendLine(" HB.CHECK_MK, ")
            ' TRK_YMD is copied from the line; MNT_YMD and CHG_YMD below take PI_MntYmd.
            sb_w.AppendLine(" HB.TRK_YMD, ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            sb_w.AppendLine(" '" & Com06_ForSql(PI_MntYmd, False) & "', ")
            ' Same rule as the header log: the current user on delete, the line's own INPMAN
            ' otherwise.
            If PI_LogKbn = genmLogKbn.Delete Then
                sb_w.AppendLine(" '" & FK01.gstrInpMan & "', ")
            Else
                sb_w.AppendLine(" HB.INPMAN, ")
            End If
            sb_w.AppendLine(" HB.CNTER ")
            sb_w.AppendLine("FROM ")
            sb_w.AppendLine(" D22_HTU_BD AS HB ")
            sb_w.AppendLine("WHERE ")
            ' A slip without lines yields no rows, so nothing is logged for its body.
            sb_w.AppendLine(" HB.HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            sb_w.AppendLine(" HB.KAISYA_CD = '" & Com06_ForSql(PI_KaisyaCd, False) & "' ")

            WW_Com01Err = Me.m_Com01.RunSql(sb_w.ToString, 0)

            Select Case WW_Com01Err
                Case Com01Def.Com01Err.Ok
                    '(正常)
                Case Com01Def.Com01Err.PrKeyErr
                    'キー重複
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine _
                               & "(発注履歴データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '更新中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine _
                               & "(発注履歴データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Else
                    '追加時エラー
                    PO_ErrMsg = "発注履歴データボディの追加に失敗しました。" & vbNewLine _
                               & "(発注履歴データボディ　データNo[" & CStr(PI_HDataNo) & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select


            WW_Ret = C_NORMAL

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                                & vbNewLine & sf.GetMethod.ReflectedType.ToString _
                                & vbNewLine & sf.GetMethod.Name
        End Try

        Return WW_Ret

    End Function

#End Region


#Region " 列挙体定義     "
    ''' <summary>
    ''' 更新指示
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmKouSiji
        ''' <summary>
        ''' Tells the write methods what to do with a slip or line. Del and Upd go through the
        ''' header lock; Add goes through numbering for slips or a plain insert for lines; Skip
        ''' matches no Case and is left alone, and it is also the value Initialize gives and every
        ''' loaded row keeps.
        ''' </summary>
        Del = -1    '削除
        Skip = 0    '処理なし
        Add = 1     '追加
        Upd = 2     '更新

    End Enum
#End Region

#Region " 構造体定義     "

    '   単価一括変更データヘッダー情報構造体
    Public Structure gtypHtuHd

        ''' <summary>
        ''' One slip header plus its lines in Bd. Header-table columns are followed by counters and
        ''' rounding flags from joined tables, display names, KousinSiji and Max_HMEI_SEQ. Bd is a
        ''' List, so copying the structure copies only the reference; Clone builds independent
        ''' lists. Call Initialize before use, since Bd is Nothing in a fresh structure.
        ''' </summary>
        Public KAISYA_CD As String
        Public HDATA_NO As Integer
        Public HTU_NO As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public SETL_YMD As String
        Public DEN_YMD As String
        Public NOUKI_YMD As String
        Public TIKU_CD As String
        Public SIRSK_CD As String
        Public SIRSK_NM1 As String
        Public SIRSK_NM2 As String
        Public GOTANTOU As String
        Public GENKAKE_FL As FKDef.genmGenKakeFl
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public KENMEI As String
        Public CHOKUSO_CD As String
        Public CHOKUSO_NM1 As String
        Public CHOKUSO_NM2 As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public ADR3 As String
        Public ADR4 As String
        Public TELNO As String
        Public FAXNO As String
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public TUKA_CD As String
        Public RATE As Decimal
        Public SHIP_VIA As String
        Public MEMO As String
        Public FILE_PATH As String
        Public DENHA_FL As Integer
        Public DENHA_GAI_FL As Integer
        Public IMPORT_FL As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' The header counter as loaded; Lock_D21_HTU_HD compares it with the stored value, and -1
        ''' turns that check off.
        ''' </summary>
        Public CNTER As Integer
        ''' <summary>
        ''' The linked order header's counter as loaded; InsertOneDenpyo locks the order with it,
        ''' and -1 turns the check off.
        ''' </summary>
        Public CNTER_Jyu As Integer
        Public KNG_HSU_FL As FKDef.genmKngHsuFl
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl
        ''' <summary>
        ''' The supplier master's counter as loaded, -1 when the supplier row is missing.
        ''' </summary>
        Public CNTER_Sir As Integer


        ''   表示用変数
        Public Bd As List(Of CLS_D21_Htu.gtypHtuBd)

        ''   伝票内容区分
        Public KousinSiji As CLS_D21_Htu.enmKouSiji

        ''   表示用変数 -----------------
        Public TIKU_NM As String
        ''' <summary>
        ''' Display names only; none of the write helpers store them.
        ''' </summary>
        Public SIRSK_RM As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String


        ''   ボディー明細行最大SEQ
        Public Max_HMEI_SEQ As Integer

        ''' <summary>
        ''' Sets every field to its empty value, gives Bd a new list, and puts counters at -1 so
        ''' lock checks are off until real values are loaded.
        ''' </summary>
        Public Sub Initialize()
            Me.KAISYA_CD = ""
            Me.HDATA_NO = 0
            Me.HTU_NO = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.SETL_YMD = ""
            Me.DEN_YMD = ""
            Me.NOUKI_YMD = ""
            Me.TIKU_CD = ""
            Me.SIRSK_CD = ""
            Me.SIRSK_NM1 = ""
            Me.SIRSK_NM2 = ""
            Me.GOTANTOU = ""
            Me.GENKAKE_FL = genmGenKakeFl.Kake
            Me.TAX_PROC_FL = genmTaxProcFl.SeiqSoto
            Me.TAN_CD = ""
            Me.BUKA_CD = ""
            Me.JIGYOU_CD = ""
            Me.KENMEI = ""
            Me.CHOKUSO_CD = ""
            Me.CHOKUSO_NM1 = ""
            Me.CHOKUSO_NM2 = ""
            Me.POST_NO = ""
            Me.ADR1 = ""
            Me.ADR2 = ""
            Me.ADR3 = ""
            Me.ADR4 = ""
            Me.TELNO = ""
            Me.FAXNO = ""
            Me.TEKI_CD = ""
            Me.TEKI_NM1 = ""
            Me.TEKI_NM2 = ""
            ' Defaults to yen at rate 1 for a newly built slip; loaded rows overwrite both.
            Me.TUKA_CD = "JPY"
            Me.RATE = 1
            Me.SHIP_VIA = ""
            Me.MEMO = ""
            Me.FILE_PATH = ""
            Me.DENHA_FL = 0
            Me.DENHA_GAI_FL = 0
            Me.IMPORT_FL = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.CNTER_Jyu = -1
            Me.KNG_HSU_FL = genmKngHsuFl.Down
            Me.TAX_HSU_FL = genmTaxHsuFl.Down
            Me.CNTER_Sir = -1

            ' A new list each time, so a structure copied earlier keeps its own lines;
            ' GetDenpyoLst relies on this when it reuses one working structure.
            Me.Bd = New List(Of gtypHtuBd)
            Me.Bd.Clear()

            Me.KousinSiji = CLS_D21_Htu.enmKouSiji.Skip

            Me.TIKU_NM = ""
            Me.SIRSK_RM = ""
            Me.TAN_RM = ""
            Me.JIGYOU_RM = ""
            Me.INPMAN_RM = ""
            Me.Max_HMEI_SEQ = 0

        End Sub

        ''' <summary>
        ''' MemberwiseClone copies every field but only the Bd reference, so two new lists of line
        ''' copies are built: one goes into the clone, the other replaces this structure's own Bd.
        ''' Afterwards neither shares a list with the other or with any earlier copy, and because
        ''' Me.Bd is assigned, calling Clone changes the variable it is called on.
        ''' </summary>
        Public Function Clone() As gtypHtuHd
            Dim WW_Struct As gtypHtuHd = CType(MemberwiseClone(), gtypHtuHd)

            '   発注データボディー一覧をディープコピーする
            Dim WW_HtuOrg As New List(Of gtypHtuBd)
            Dim WW_HtuUpd As New List(Of gtypHtuBd)

            ' Needs Bd to be set; on a structure never initialized Bd is Nothing and Count throws.
            For i As Integer = 0 To Me.Bd.Count - 1
                WW_HtuOrg.Add(Me.Bd(i).Clone)
                WW_HtuUpd.Add(Me.Bd(i).Clone)
            Next

            '   対象構造体の発注データボディー一覧をディープコピーした内容に更新する
            Me.Bd = WW_HtuOrg
            WW_Struct.Bd = WW_HtuUpd

            Return WW_Struct
        End Function

    End Structure

    '   単価一括変更データボディー情報構造体
    Public Structure gtypHtuBd

        ''' <summary>
        ''' One line of a slip. DelChk set to True keeps the line out of TOTAL_KIN and LINE_CNT, yet
        ''' an Add or Upd line is still written. Fields up to CNTER map to D22 columns; the fields
        ''' after them are display names, receipt totals and product-master values filled on read
        ''' and never written.
        ''' </summary>
        Public DelChk As Boolean
        Public HDATA_NO As Integer
        Public HMEI_SEQ As Integer
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        ''' <summary>
        ''' JDATA_NO and JMEI_SEQ identify the linked order line, and JLINE_NO holds that order
        ''' line's LINE_NO, 0 when there is no link.
        ''' </summary>
        Public JMEI_SEQ As Integer          '受注データボディーとのリンク項目
        Public JLINE_NO As Integer
        Public NYUUKA_FL As FKDef.genmNyuukaFl
        Public SOUKO_CD As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public HIN_SYU_CD As String
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        Public G_TANKA_FL As String
        Public IRI_SUR As Decimal
        Public CASE_SUR As Decimal
        Public TANI_JUR As Decimal
        Public SUR As Decimal
        Public TANI_NM As String
        Public JUR As Decimal
        Public TANKA As Decimal
        Public TANKA_ZEIOFF As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public IKKATUZEI As Decimal
        Public NOUKI_YMD As String
        Public GAI_TANKA As Decimal
        Public GAI_KIN As Decimal
        Public BIKOU As String
        Public BIKOU2 As String
        Public CHECK_MK As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' The line's counter, raised by Update_D22_HTU_BD but never compared.
        ''' </summary>
        Public CNTER As Integer
        ''   表示用変数 ---------------------------
        Public KousinSiji As CLS_D21_Htu.enmKouSiji
        Public DENKU_RM As String
        Public SOUKO_RM As String
        Public Sou_JIGYOU_CD As String
        Public HIN_SYU_RM As String
        Public HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Public KAZEI_RM As String
        ''   発注入荷履歴集計値 -------------------
        Public NyuukaCnt As Integer
        Public NyuukaSur As Decimal
        Public NyuukaJur As Decimal
        Public NyuukaKin As Decimal
        ''   商品マスタから -----------------------
        Public Hin_JUR_TANI_NM As String
        Public Hin_JIGYOU_CD As String
        Public Hin_KAZEI_SIRCD As String
        Public Hin_SYOKEIHI_FL As Integer
        Public Hin_LOT_FL As FKDef.genmLotFl
        Public Hin_TANI_JUR As Decimal
        Public Hin_HIRI_SUR As Decimal
        Public Hin_ZAIKO_YOUHI As FKDef.genmZaikoYouhi

        ''   発注-受注紐付状態-----------------------
        Public DOUJIHTU_JDATA_NO As Integer
        ''' <summary>
        ''' When both are non-zero and equal to JDATA_NO and JMEI_SEQ, inserting this line writes
        ''' the slip's numbers into that order line. They are not read from the database here and
        ''' start at 0.
        ''' </summary>
        Public DOUJIHTU_JMEI_SEQ As Integer

        ''' <summary>
        ''' Gives every field its empty value and KousinSiji Skip, so a new line is written only
        ''' after the caller marks it Add.
        ''' </summary>
        Public Sub Initialize()
            Me.DelChk = False
            Me.HDATA_NO = 0
            Me.HMEI_SEQ = 0
            Me.LINE_NO = 0
            Me.DENKU_CD = ""
            Me.JDATA_NO = 0
            Me.JYU_NO = ""
            Me.JMEI_SEQ = 0
            Me.JLINE_NO = 0
            Me.NYUUKA_FL = genmNyuukaFl.Mi
            Me.SOUKO_CD = ""
            Me.HIN_CD = ""
            Me.HIN_NM1 = ""
            Me.KIKAKU = ""
            Me.HIN_SYU_CD = ""
            Me.KAZEI_CD = ""
            Me.ZEIRIT = 0
            Me.G_TANKA_FL = "P"
            Me.IRI_SUR = 0
            Me.CASE_SUR = 0
            Me.TANI_JUR = 0
            Me.SUR = 0
            Me.TANI_NM = ""
            Me.JUR = 0
            Me.TANKA = 0                '消費税の出る前の単価
            Me.TANKA_ZEIOFF = 0
            Me.KIN = 0
            Me.ZEIOFF = 0
            Me.ZEI = 0
            Me.IKKATUZEI = 0
            Me.NOUKI_YMD = ""
            Me.GAI_TANKA = 0
            Me.GAI_KIN = 0
            Me.BIKOU = ""
            Me.BIKOU2 = ""
            Me.CHECK_MK = 0
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.CHG_YMD = ""
            Me.INPMAN = ""
            ' -1 like the header counter, meaning no stored value has been loaded.
            Me.CNTER = -1

            Me.KousinSiji = CLS_D21_Htu.enmKouSiji.Skip
            Me.DENKU_RM = ""
            Me.SOUKO_RM = ""
            Me.Sou_JIGYOU_CD = ""
            Me.HIN_SYU_RM = ""
            Me.HIN_SYU_BNR = 0
            Me.KAZEI_RM = ""

            Me.NyuukaCnt = 0
            Me.NyuukaSur = 0
            Me.NyuukaJur = 0
            Me.NyuukaKin = 0

            Me.Hin_JUR_TANI_NM = ""
            Me.Hin_JIGYOU_CD = ""
            Me.Hin_KAZEI_SIRCD = ""
            Me.Hin_SYOKEIHI_FL = 0
            Me.Hin_LOT_FL = FKDef.genmLotFl.Normal
            Me.Hin_TANI_JUR = 0
            Me.Hin_HIRI_SUR = 0
            Me.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed

            Me.DOUJIHTU_JDATA_NO = 0
            Me.DOUJIHTU_JMEI_SEQ = 0

        End Sub

        ''' <summary>
        ''' A line holds only value-type fields and strings, so MemberwiseClone already gives a
        ''' fully separate copy.
        ''' </summary>
        Public Function Clone() As gtypHtuBd
            Return CType(MemberwiseClone(), gtypHtuBd)
        End Function

    End Structure

    '   単価一括変更情報検索項目構造体
    Public Structure gtypSearch
        ''' <summary>
        ''' Search conditions read by MakeSqlRead. Each Fr/To pair is an inclusive range whose ends
        ''' can be set independently; 0 for numbers, "" for strings and -1 for HtuState and ImportFl
        ''' mean "no condition".
        ''' </summary>
        Public HDataNo_Fr As Integer                 'MODIFY 2019-12-11 発注データNoに伴う当機能の変更
        Public HDataNo_To As Integer                 'MODIFY 2019-12-11 発注データNoに伴う当機能の変更
        Public HtuNo_Fr As String                 'MODIFY 2019-12-11 発注伝票Noに伴う当機能の変更
        Public HtuNo_To As String                 'MODIFY 2019-12-11 発注伝票Noに伴う当機能の変更
        Public JDataNo_Fr As Integer                 'MODIFY 2019-12-11 受注データNoに伴う当機能の変更
        Public JDataNo_To As Integer                 'MODIFY 2019-12-11 受注データNoに伴う当機能の変更
        Public JyuNo_Fr As String                 'MODIFY 2019-12-11 受注伝票Noに伴う当機能の変更
        Public JyuNo_To As String                 'MODIFY 2019-12-11 受注伝票Noに伴う当機能の変更
        Public PDataNo_Fr As Integer                 'MODIFY 2019-12-11 仕入データNoに伴う当機能の変更
        Public PDataNo_To As Integer                 'MODIFY 2019-12-11 仕入データNoに伴う当機能の変更

        ''' <summary>
        ''' Compared with HH.HTU_STATE for equality when not -1.
        ''' </summary>
        Public HtuState As Integer                 '発注状態
        Public SihskCd As String
        Public SirskCd As String
        Public TanCd As String
        Public DenYmd_Fr As String
        Public DenYmd_To As String
        ''' <summary>
        ''' Compared with HH.IMPORT_FL for equality when not -1.
        ''' </summary>
        Public ImportFl As Integer
        Public Trk_Ymd_Fr As String
        Public Trk_Ymd_To As String
        Public Inpman As String

        ''' <summary>
        ''' Raw ORDER BY text inserted as given; empty gives slip-then-line order, which
        ''' GetDenpyoLst's grouping relies on.
        ''' </summary>
        Public OrderBy As String

        ''' <summary>
        ''' Called by the constructor and by GetOneDenpyo, so after GetOneDenpyo runs, every other
        ''' condition is back to "not set".
        ''' </summary>
        Public Sub Initialize()
            Me.HDataNo_Fr = 0
            Me.HDataNo_To = 0
            Me.HtuNo_Fr = ""
            Me.HtuNo_To = ""
            Me.JDataNo_Fr = 0
            Me.JDataNo_To = 0
            Me.JyuNo_Fr = ""
            Me.JyuNo_To = ""
            Me.PDataNo_Fr = 0
            Me.PDataNo_To = 0

            Me.HtuState = -1
            Me.SihskCd = ""
            Me.SirskCd = ""
            Me.TanCd = ""
            Me.DenYmd_Fr = ""
            Me.DenYmd_To = ""
            Me.ImportFl = -1
            Me.Trk_Ymd_Fr = ""
            Me.Trk_Ymd_To = ""
            Me.Inpman = ""
            Me.OrderBy = ""
        End Sub
    End Structure

#End Region

End Class
