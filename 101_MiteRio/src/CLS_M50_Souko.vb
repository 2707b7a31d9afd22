''' <summary>
''' Reads, inserts, updates and deletes warehouse master rows in M50_SOUKO for the company code held
''' in FK01.gstrKaiCd, running its queries and commands through the Com01 instance handed to the
''' constructor. Both GetSouko overloads use one SELECT that FncMakeSqlRead builds from the search
''' fields in m_Joken, so callers fill m_Joken first; GetOneSouko overwrites m_Joken with a
''' single-code filter. With PI_CanCommit True, the write methods open and finish their own
''' transaction. FncUpdate and FncDelete first take an UPDLOCK through FncLockMyRec, and FncDelete
''' calls FncDeleteCheck before that lock and FncDeleteOtherMst after its own DELETE. The data
''' methods report through integer codes (0, 15, -100, -105, -115, -150, -255) and a message in
''' PO_ErrMsg instead of throwing.
''' </summary>
Public Class CLS_M50_Souko
    'ロジック層-------------------------------------------------

    Const C_CLASS_NAME = "CLS_M50_Souko"

    ''' <summary>
    ''' Every data method sends its SQL through this connection object, and none of them re-checks
    ''' it for Nothing; the constructor's guard is what keeps those calls valid.
    ''' </summary>
    Public Connector As Com01

    ''' <summary>
    ''' Search conditions shared by all reads: FncMakeSqlRead turns each filled field into a WHERE
    ''' clause, so callers set fields here before GetSouko, and GetOneSouko resets and overwrites
    ''' them.
    ''' </summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' CLS_M50_Soukoの新しいインスタンスを生成する
    ''' </summary>
    ''' <param name="PI_Com01">サーバー環境クラス</param>
    ''' <remarks>PI_Com01がNothingの場合、 Exception</remarks>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Rejecting Nothing here means no later method has to handle a missing connection, since
        ' they all call Connector directly.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M50_Souko初期化エラー  PI_Com01がNothingです")
        End If
        Connector = PI_Com01
        ' Initialize sets the -1 "no filter" sentinels; with plain zero defaults, Cnter 0 would
        ' add "SO.CNTER = 0" and SoukoKbn 0 would add "SO.SOUKO_KBN = '0'", silently narrowing the
        ' first search.
        m_Joken.Initialize()

    End Sub

    '------------------------------------------------------------------------------
    '機能：ReadDBの前処理、後処理を行う
    '引数：(OUT)PO_DataList     ：List(Of 倉庫構造体)
    '　　：(OUT)PO_ErrMsg       ：エラーメッセージ
    '戻値：0       :正常
    '　　：-255    :異常
    '　　：15      :該当データなし
    '備考：PP層から直接呼ばれる。
    '------------------------------------------------------------------------------
    Public Function GetSouko(ByRef PO_DataList As List(Of gtypSouko), ByRef PO_ErrMsg As String) As Integer

        ' gtypSouko is a Structure, so List.Add stores a copy; one wRec can therefore be refilled
        ' for each row without changing entries already added.
        Dim wRec As New gtypSouko
        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wDs As DataSet = Nothing

        ' Starting at -255 makes every Exit Try that sets no other code a failure; only the last
        ' statement of the Try turns the result into 0.
        GetSouko = -255

        Try

            ' The message is cleared first so that a 0 or 15 result comes back with an empty
            ' PO_ErrMsg.
            PO_ErrMsg = ""

            '==========================================================================
            '==    パラメータチェック
            '==========================================================================
            If PO_DataList Is Nothing Then
                ' A Nothing list is reported as -255 with this message, and no query runs.
                PO_ErrMsg = "倉庫データを設定するリストがNothingです"
                Exit Try
            End If

            ' Cleared before the query so that on a failure or no-data result the caller sees an
            ' empty list, not rows from an earlier call.
            PO_DataList.Clear()

            '==========================================================================
            '==    SELECT文文字列生成
            '==========================================================================
            wSql = ""
            ' The SQL reflects m_Joken as it stands at this moment, including any filters left
            ' behind by an earlier GetOneSouko.
            wSql = FncMakeSqlRead()

            '==========================================================================
            '==    DB
            '==========================================================================
            wDs = New DataSet
            ' The result code decides the path below: a negative value is a database error,
            ' Com01Err.Inv means the query returned no rows, and any other value is treated as
            ' rows found.
            wResult = Connector.ExecuteAdapter(wSql, wDs, "")

            'エラーチェック
            If wResult < 0 Then  'DBエラーがある場合
                ' The negative test comes first, so any negative code is reported as a read
                ' failure with -255 before the no-data case is considered.
                PO_ErrMsg = "倉庫マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf wResult = Com01Def.Com01Err.Inv Then   '該当データなしの場合(結果行数=0)
                ' 15 separates "nothing matched" from an error; the list stays empty from the
                ' earlier Clear.
                GetSouko = 15
                ' Disposing and setting wDs to Nothing here lets the Finally block skip a second
                ' Dispose.
                wDs.Dispose()
                wDs = Nothing
                Exit Try
            End If


            ' Rows are added in the ORDER BY chosen by m_Joken.Junjo.
            For wIdx As Integer = 0 To wDs.Tables(0).Rows.Count - 1
                ' SetToStruct reinitializes wRec before copying, so no field is carried over from
                ' the previous row.
                SetToStruct(wDs.Tables(0).Rows(wIdx), wRec)
                PO_DataList.Add(wRec)
            Next


            wDs.Dispose()
            wDs = Nothing

            GetSouko = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message is the exception
            ' text, a blank line, this class's type name and the method name.
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stackFrame.GetMethod.Name
        Finally
            ' Only an exception path reaches here with wDs still set; the inner Try swallows any
            ' Dispose error so cleanup cannot replace the result code or message.
            Try
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '------------------------------------------------------------------------------
    '機能：レコードデータを構造体にセットする
    '引数：(In)PI_DataRow    :レコードデータ
    '　　：(OUT)PO_Struct    :格納先構造体
    '戻値：なし
    '備考：GetSouko、GetOneSoukoから呼ばれる
    '------------------------------------------------------------------------------
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypSouko)

        ' Initialize runs first so that fields with no column in the row, such as KousinSiji,
        ' return to their defaults instead of keeping values from a previous use of the same
        ' struct.
        PO_Struct.Initialize()

        With PI_DataRow

            ' Each assignment relies on implicit conversion from the column Object to the field
            ' type; a DBNull in one of the SO.* columns raises an exception, which the calling
            ' method's Catch turns into -255.
            PO_Struct.Code = .Item("SOUKO_CD")
            PO_Struct.Name = .Item("SOUKO_NM")
            PO_Struct.KanaName = .Item("SOUKO_KM")
            PO_Struct.Remarks = .Item("SOUKO_RM")

            PO_Struct.POST_NO = .Item("POST_NO")
            PO_Struct.Address1 = .Item("ADR1")
            PO_Struct.Address2 = .Item("ADR2")
            PO_Struct.TELNO = .Item("TELNO")
            PO_Struct.Fax = .Item("FAXNO")
            PO_Struct.MAIL = .Item("MAIL")

            PO_Struct.SOUKO_BNR_CD = .Item("SOUKO_BNR_CD")
            ' SOUKO_BNR_NM comes from a LEFT JOIN wrapped in IsNull by FncMakeSqlRead, so a
            ' warehouse without a matching department row gives "" here rather than DBNull.
            PO_Struct.SOUKO_BNR_NM = .Item("SOUKO_BNR_NM")
            ' JIGYOU_CD is the warehouse's own column, while JIGYOU_RM comes from the joined
            ' office row and is "" when none matches.
            PO_Struct.BusinessCode = .Item("JIGYOU_CD")
            PO_Struct.BusinessRemarks = .Item("JIGYOU_RM")
            PO_Struct.SalesStaffCode = .Item("EIG_TNT_CD")
            ' EIG_TNT_RM is the alias FncMakeSqlRead gives to the joined staff row's TAN_RM, again
            ' "" when no staff row matches.
            PO_Struct.SalesStaffRemarks = .Item("EIG_TNT_RM")

            ' The stored number is converted to the FKDef.genmSoukoKbn enum; FncInsert and
            ' FncUpdate write it back with CInt.
            PO_Struct.SOUKO_KBN = .Item("SOUKO_KBN")
            PO_Struct.InUseFlag = .Item("SIYO_KBN")

            ' The invariant culture keeps the slashes and colons literal whatever the machine's
            ' culture is; FncInsert and FncUpdate send these same strings back when the date
            ' fields are not empty.
            PO_Struct.RegisteredDate = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.ModifiedDate = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            PO_Struct.INPMAN = .Item("INPMAN")
            ' The counter read here is what a later FncUpdate with this struct compares in
            ' FncLockMyRec; the update passes only if nobody has changed the row since this read.
            PO_Struct.CNTER = .Item("CNTER")

        End With

    End Sub


    '------------------------------------------------------------------------------
    '機能：ReadDBの前処理、後処理を行う
    '引数：(OUT)PO_Dslist     ：DataSet
    '　　：(OUT)PI_TableNm    ：テーブル名
    '　　：(OUT)PO_ErrMsg       ：エラーメッセージ
    '戻値：0       :正常
    '　　：-255    :異常
    '　　：15      :該当データなし
    '備考：PP層から直接呼ばれる。
    '------------------------------------------------------------------------------
    Public Function GetSouko(ByRef PO_Ds As DataSet _
                             , ByRef PI_TableNm As String _
                             , ByRef PO_ErrMsg As String) As Integer


        ' This overload sends the same SELECT straight into the caller's DataSet under the table
        ' name PI_TableNm, keeping the display columns SIYO_KBN_NM and SOUKO_KBN_NM that
        ' SetToStruct does not read.
        Dim wResult As Com01Def.Com01Err
        Dim wSql As String

        ' -255 stays the result for every Exit Try below that sets no other code.
        GetSouko = -255

        Try

            PO_ErrMsg = ""

            '==========================================================================
            '==    パラメータチェック
            '==========================================================================
            If PO_Ds Is Nothing Then
                ' A Nothing DataSet is rejected with this message before any SQL is built.
                PO_ErrMsg = "倉庫データを設定するDataSetがNothingです"
                Exit Try
            End If

            '==========================================================================
            '==    SELECT文文字列生成
            '==========================================================================
            wSql = ""
            ' The filters come from m_Joken exactly as in the list overload, so both overloads
            ' return the same rows for the same search.
            wSql = FncMakeSqlRead()

            '==========================================================================
            '==    DB
            '==========================================================================
            wResult = Connector.ExecuteAdapter(wSql, PO_Ds, PI_TableNm)

            'エラーチェック
            If wResult < 0 Then  'DBエラーがある場合
                PO_ErrMsg = "倉庫マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf wResult = Com01Def.Com01Err.Inv Then   '該当データなしの場合(結果行数=0)
                ' The caller's DataSet is not cleared or disposed here on any path, so tables it
                ' already held remain alongside the result.
                GetSouko = 15
                Exit Try
            End If

            ' Reached only when the result was neither negative nor Inv.
            GetSouko = 0

        Catch ex As Exception
            ' There is no Finally block because the DataSet belongs to the caller and is left for
            ' the caller to dispose.
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stackFrame.GetMethod.Name
        End Try

    End Function


    '------------------------------------------------------------------------------
    '機能：読み込み用SQL文の作成
    '引数：なし
    '戻値：作成したSQL文
    '備考：GetSouko、GetOneSoukoから呼ばれる
    '------------------------------------------------------------------------------
    Private Function FncMakeSqlRead() As String

        ' Builds the SELECT used by both GetSouko overloads and GetOneSouko, reading every
        ' condition from m_Joken; it touches no database itself.
        Dim wSql As String = ""

        '' 全項目取得して文字列編集する場合
        wSql = ""
        wSql = "SELECT "
        ' SO.* supplies every M50_SOUKO column that SetToStruct reads by name; the joined columns
        ' below are added under aliases.
        wSql = wSql & " SO.* , "
        ' IsNull turns a missing joined name into "" so the conversion to String in SetToStruct
        ' does not meet a DBNull.
        wSql = wSql & " IsNull(SOB.SOUKO_BNR_NM, '') AS SOUKO_BNR_NM, "
        wSql = wSql & " IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
        wSql = wSql & " IsNull(TN.TAN_RM, '') AS EIG_TNT_RM "
        ' SIYO_KBN 1 is labelled as in use and any other value as not in use; this text is
        ' display-only and is read only through the DataSet overload.
        wSql = wSql & " , CASE SO.SIYO_KBN WHEN 1 THEN '使用する' ELSE '使用しない' END AS SIYO_KBN_NM, "
        ' Code 1 gets the in-house label, 2 the consigned label, and any other value the "no stock
        ' management needed" label, matching the enmFindSoukoKbn values 1, 2 and 0.
        wSql = wSql & " CASE SO.SOUKO_KBN WHEN 1 THEN '自社' WHEN 2 THEN '預け' ELSE '直送等在庫管理不要' END AS SOUKO_KBN_NM "
        wSql = wSql & "FROM "
        wSql = wSql & " M50_SOUKO AS SO "
        ' LEFT JOINs keep warehouses whose department, office or staff code has no matching row,
        ' and each join also matches KAISYA_CD, so a row of another company cannot supply the
        ' name.
        wSql = wSql & " LEFT JOIN M49_SOUKO_BNR AS SOB ON "
        wSql = wSql & "  SOB.SOUKO_BNR_CD = SO.SOUKO_BNR_CD AND "
        wSql = wSql & "  SOB.KAISYA_CD = SO.KAISYA_CD "
        wSql = wSql & " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        wSql = wSql & "  JG.JIGYOU_CD = SO.JIGYOU_CD AND "
        wSql = wSql & "  JG.KAISYA_CD = SO.KAISYA_CD "
        wSql = wSql & " LEFT JOIN M29_TANTO AS TN ON "
        wSql = wSql & "  TN.TAN_CD = SO.EIG_TNT_CD AND "
        wSql = wSql & "  TN.KAISYA_CD = SO.KAISYA_CD "

        With m_Joken

            ' Each optional condition below ends in "AND", and the company-code clause that closes
            ' the list has none, so the WHERE stays well formed with no filters or all of them;
            ' for example FromCode and ToCode both "A1" give "SO.SOUKO_CD >= 'A1' AND SO.SOUKO_CD
            ' <= 'A1' AND SO.KAISYA_CD = '…'".
            wSql = wSql & "WHERE "
            ' ↓倉庫コード
            If .FromCode <> "" Then
                ' The bounds compare as strings, so ordering follows the column's text collation;
                ' under a plain character comparison "10" sorts before "9".
                wSql = wSql & " SO.SOUKO_CD >= '" & Com06.Com06_ForSql(.FromCode, False) & "' AND "
            End If

            If .ToCode <> "" Then
                wSql = wSql & " SO.SOUKO_CD <= '" & Com06.Com06_ForSql(.ToCode, False) & "' AND "
            End If

            If .Cd_Not <> "" Then
                wSql = wSql & " SO.SOUKO_CD <> '" & Com06.Com06_ForSql(.Cd_Not, False) & "' AND "
            End If

            If .Cd_Like <> "" Then
                ' The value is wrapped in % on both sides, so it matches anywhere inside the code.
                wSql = wSql & " SO.SOUKO_CD LIKE '%" & Com06.Com06_ForSql(.Cd_Like, False) & "%' AND "
            End If

            ' ↓倉庫名
            If .Nm_Like <> "" Then
                wSql = wSql & " (SO.SOUKO_NM LIKE '%" & Com06.Com06_ForSql(.Nm_Like, False) & "%') AND "
            End If

            ' ↓倉庫カナ
            If .Km_Like <> "" Then
                wSql = wSql & " SO.SOUKO_KM LIKE '%" & Com06.Com06_ForSql(.Km_Like, False) & "%' AND "
            End If

            ' ↓倉庫略名
            If .Rm_Like <> "" Then
                wSql = wSql & " SO.SOUKO_RM LIKE '%" & Com06.Com06_ForSql(.Rm_Like, False) & "%' AND "
            End If

            ' ↓郵便番号
            If .PostNo <> "" Then
                wSql = wSql & " SO.POST_NO = '" & Com06.Com06_ForSql(.PostNo, False) & "' AND "
            End If

            ' ↓住所1,2
            If .Adr_Like <> "" Then
                ' The same text is matched against both address lines, and the parentheses keep
                ' the OR from escaping the surrounding ANDs.
                wSql = wSql & " (SO.ADR1 LIKE '%" & Com06.Com06_ForSql(.Adr_Like, False) & "%'" & _
                            " OR SO.ADR2 LIKE '%" & Com06.Com06_ForSql(.Adr_Like, False) & "%') AND "
            End If

            ' ↓電話番号
            If .Phone <> "" Then
                wSql = wSql & " SO.TELNO = '" & Com06.Com06_ForSql(.Phone, False) & "' AND "
            End If

            ' ↓FAX番号
            If .Fax <> "" Then
                wSql = wSql & " SO.FAXNO = '" & Com06.Com06_ForSql(.Fax, False) & "' AND "
            End If

            ' ↓E-mail
            If .Mail <> "" Then
                wSql = wSql & " SO.MAIL = '" & Com06.Com06_ForSql(.Mail, False) & "' AND "
            End If

            ' ↓倉庫部門コード
            If .SoukoBnrCd <> "" Then
                wSql = wSql & " SO.SOUKO_BNR_CD = '" & Com06.Com06_ForSql(.SoukoBnrCd, False) & "' AND "
            End If

            ' ↓事業所コード
            If .BusinessCode <> "" Then
                wSql = wSql & " SO.JIGYOU_CD = '" & Com06.Com06_ForSql(.BusinessCode, False) & "' AND "
            End If

            ' ↓営業担当者コード
            If .SalesStaffCode <> "" Then
                wSql = wSql & " SO.EIG_TNT_CD = '" & Com06.Com06_ForSql(.SalesStaffCode, False) & "' AND "
            End If

            ' ↓種別
            If .SoukoKbn <> enmFindSoukoKbn.All Then
                ' enmFindSoukoKbn.All (-1) adds nothing; InHouse, for example, adds "SO.SOUKO_KBN
                ' = '1'".
                wSql = wSql & " SO.SOUKO_KBN = '" & CInt(.SoukoKbn) & "' AND "
            End If

            ' ↓使用区分
            If .InUse <> MstDef.defFindSiyoKbn.All Then
                ' defFindSiyoKbn.All adds no condition; any other value is compared numerically
                ' with SIYO_KBN.
                wSql = wSql & " SO.SIYO_KBN = " & CInt(.InUse) & " AND "
            End If

            ' ↓登録日
            If .TrkDate1 <> "" Then
                ' The date bounds are sent as text and compared with TRK_YMD, with both ends
                ' inclusive.
                wSql = wSql & " SO.TRK_YMD >= '" & Com06.Com06_ForSql(.TrkDate1, False) & "' AND "
            End If

            If .TrkDate2 <> "" Then
                wSql = wSql & " SO.TRK_YMD <= '" & Com06.Com06_ForSql(.TrkDate2, False) & "' AND "
            End If

            ' ↓更新日
            If .MntDate1 <> "" Then
                wSql = wSql & " SO.MNT_YMD >= '" & Com06.Com06_ForSql(.MntDate1, False) & "' AND "
            End If

            If .MntDate2 <> "" Then
                wSql = wSql & " SO.MNT_YMD <= '" & Com06.Com06_ForSql(.MntDate2, False) & "' AND "
            End If

            ' ↓入力者
            If .Inpman <> "" Then
                wSql = wSql & " SO.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND "
            End If

            ' ↓カウンタ
            If .Cnter <> -1 Then
                ' The -1 that Initialize sets turns this filter off, so a search cannot select
                ' rows whose counter is -1.
                wSql = wSql & " SO.CNTER = " & .Cnter & " AND "
            End If

            ' Every query is limited to the current company, and this clause also closes the AND
            ' chain built above.
            wSql = wSql & " SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'ソート順
            Select Case .Junjo
                Case 1
                    wSql = wSql + "ORDER BY SO.SOUKO_CD DESC "
                Case 2
                    wSql = wSql + "ORDER BY SO.HINDO DESC, SO.SOUKO_CD ASC "

                Case Else
                    wSql = wSql + "ORDER BY SO.SOUKO_CD ASC "
            End Select

        End With
        Return wSql

    End Function

    '*******************************************************************************
    '機能:1件選択
    '
    '引数:PI_Cd         :検索キー(倉庫コード)
    '    :PO_Data       :取得データを格納する構造体   
    '    :PO_ErrMsg     :メッセージ文字列
    '
    '戻り:-255   :例外エラー発生
    '    :15     :該当データなし
    '     0      :正常終了
    '機能説明
    ' 1.指定された倉庫コードのデータを読込む
    '*******************************************************************************
    Public Function GetOneSouko(ByVal PI_Cd As String _
                             , ByRef PO_Data As gtypSouko _
                             , ByRef PO_ErrMsg As String _
                             , Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer

        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wDs As DataSet = Nothing

        ' -255 is kept unless the read succeeds or finds nothing.
        GetOneSouko = -255

        Try

            PO_ErrMsg = ""

            ' Resetting the shared m_Joken drops any filters a caller had set, so a later GetSouko
            ' on the same instance searches with this single-code filter until the caller sets new
            ' conditions.
            m_Joken.Initialize()
            ' Equal lower and upper bounds turn the range conditions into an exact match on the
            ' code.
            m_Joken.FromCode = PI_Cd
            m_Joken.ToCode = PI_Cd
            ' With a value other than the default All, a warehouse whose SIYO_KBN differs returns
            ' 15 even though the row exists.
            m_Joken.InUse = PI_SiyoKbn
            ' Initialized before the query so that on 15 or -255 the caller gets a blank struct
            ' whose CNTER is -1.
            PO_Data.Initialize()

            '==========================================================================
            '==    SELECT文文字列生成
            '==========================================================================
            wSql = ""
            wSql = FncMakeSqlRead()

            '==========================================================================
            '==    DB
            '==========================================================================
            wDs = New DataSet
            wResult = Connector.ExecuteAdapter(wSql, wDs, "")

            'エラーチェック
            If wResult < 0 Then  'DBエラーがある場合
                PO_ErrMsg = "倉庫マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf wResult = Com01Def.Com01Err.Inv Then   '該当データなしの場合(結果行数=0)
                GetOneSouko = 15
                wDs.Dispose()
                wDs = Nothing
                Exit Try
            End If


            ' Only the first row is copied into PO_Data; any further rows the query returns are
            ' ignored.
            SetToStruct(wDs.Tables(0).Rows(0), PO_Data)

            wDs.Dispose()
            wDs = Nothing

            GetOneSouko = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stackFrame.GetMethod.Name
        Finally
            Try
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    '*******************************************************************************
    '機能:1レコード追加
    '
    '引数:PI_AddStruct  :追加倉庫情報を格納した構造体
    '    :PI_CanCommit  :commit/rollback (false=Commit/Rollbackをしない,ture:する)
    '    :PO_ErrMsg     :メッセージ文字列
    '戻り:-255          :例外エラー発生
    '    :-100         : 主キーかぶり
    '     0             :正常終了
    '機能説明:
    ' 1.倉庫マスタにデータを追加する
    '*******************************************************************************
    Public Function FncInsert(ByRef PI_AddStruct As gtypSouko _
                            , ByRef PI_CanCommit As Boolean _
                            , ByRef PO_ErrMsg As String _
                            ) As Integer

        ' Set True only between a successful BeginTrans here and the Commit, so the Finally block
        ' rolls back only a transaction this method opened and leaves a caller's transaction
        ' (PI_CanCommit False) alone.
        Dim wCommitted As Boolean = False
        Dim wResult As Com01Def.Com01Err
        Dim wSql As String

        FncInsert = -255

        Try

            PO_ErrMsg = ""

            '==========================================================================
            '==    トランザクションの開始
            '==========================================================================
            If PI_CanCommit = True Then
                ' Any non-zero result from BeginTrans is treated as failure, and no SQL is sent.
                wResult = Connector.BeginTrans()
                If wResult <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                wCommitted = True
            End If

            '==========================================================================
            '==    INSERT文文字列生成
            '==========================================================================
            wSql = ""
            ' The column list and the VALUES list below must stay in the same order; there are 20
            ' of each.
            wSql = "INSERT INTO M50_SOUKO ("
            wSql = wSql & " KAISYA_CD, "

            wSql = wSql & " SOUKO_CD, "
            wSql = wSql & " SOUKO_KM, "
            wSql = wSql & " SOUKO_NM, "
            wSql = wSql & " SOUKO_RM, "

            wSql = wSql & " POST_NO, "
            wSql = wSql & " ADR1, "
            wSql = wSql & " ADR2, "
            wSql = wSql & " TELNO, "
            wSql = wSql & " FAXNO, "
            wSql = wSql & " MAIL, "

            wSql = wSql & " SOUKO_BNR_CD, "
            wSql = wSql & " JIGYOU_CD, "
            wSql = wSql & " EIG_TNT_CD, "

            wSql = wSql & " SOUKO_KBN, "
            wSql = wSql & " SIYO_KBN, "

            wSql = wSql & " TRK_YMD, "
            wSql = wSql & " MNT_YMD, "

            wSql = wSql & " INPMAN, "
            wSql = wSql & " CNTER "


            wSql = wSql & ") VALUES ("

            ' The company code comes from FK01.gstrKaiCd, not from the struct, so a row is always
            ' inserted for the current company.
            wSql = wSql & "'" & FK01.gstrKaiCd & "', "
            wSql = wSql & "'" & Com06.Com06_ForSql(PI_AddStruct.Code, False) & "', "
            ' The N'' prefix marks Unicode literals for the name, address and contact columns,
            ' while the code columns use plain quotes.
            wSql = wSql & "N'" & Com06.Com06_ForSql(PI_AddStruct.KanaName, False) & "', "
            wSql = wSql & "N'" & Com06.Com06_ForSql(PI_AddStruct.Name, False) & "', "
            wSql = wSql & "N'" & Com06.Com06_ForSql(PI_AddStruct.Remarks, False) & "', "

            wSql = wSql & "N'" & Com06.Com06_ForSql(PI_AddStruct.POST_NO, False) & "', "
            wSql = wSql & "N'" & Com06.Com06_ForSql(PI_AddStruct.Address1, False) & "', "

            wSql = wSql & "N'" & Com06.Com06_ForSql(PI_AddStruct.Address2, False) & "', "
            wSql = wSql & "N'" & Com06.Com06_ForSql(PI_AddStruct.TELNO, False) & "', "
            wSql = wSql & "N'" & Com06.Com06_ForSql(PI_AddStruct.Fax, False) & "', "
            wSql = wSql & "N'" & Com06.Com06_ForSql(PI_AddStruct.MAIL, False) & "', "

            wSql = wSql & "'" & Com06.Com06_ForSql(PI_AddStruct.SOUKO_BNR_CD, False) & "', "
            wSql = wSql & "'" & Com06.Com06_ForSql(PI_AddStruct.BusinessCode, False) & "', "
            wSql = wSql & "'" & Com06.Com06_ForSql(PI_AddStruct.SalesStaffCode, False) & "', "

            ' The enum fields are written as their integer values, without quotes.
            wSql = wSql & CInt(PI_AddStruct.SOUKO_KBN) & ", "
            wSql = wSql & CInt(PI_AddStruct.InUseFlag) & ", "

            ' 新規のときはサーバー時間を入れる
            If PI_AddStruct.RegisteredDate <> "" Then
                wSql = wSql & "'" & Com06.Com06_ForSql(PI_AddStruct.RegisteredDate, False) & "', "
            Else
                wSql = wSql & " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            ' 新規のときはサーバー時間を入れる
            If PI_AddStruct.ModifiedDate <> "" Then
                wSql = wSql & "'" & Com06.Com06_ForSql(PI_AddStruct.ModifiedDate, False) & "', "
            Else
                wSql = wSql & " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            wSql = wSql & "'" & Com06.Com06_ForSql(PI_AddStruct.INPMAN, False) & "', "
            ' New rows start with counter 0, and FncUpdate adds 1 on each successful update, so a
            ' value read back is the number of updates since the insert.
            wSql = wSql & "0 "


            wSql = wSql & ") "

            '==========================================================================
            '==    INSERT発行
            '==========================================================================
            wResult = Connector.RunSql(wSql, 0)

            'エラーチェック
            If wResult = Com01Def.Com01Err.PrKeyErr Then
                ' 主キーかぶり
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_AddStruct.Code & "])"
                ' -100 here means a duplicate key; FncUpdate returns the same -100 from
                ' FncLockMyRec when the counter has changed.
                FncInsert = -100
                Exit Try

            ElseIf wResult = Com01Def.Com01Err.LockErr Then
                ' EXCLUSIVE
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_AddStruct.Code & "])"
                ' -115 marks a lock conflict, which the caller can tell apart from the
                ' duplicate-key and general failures.
                FncInsert = -115
                Exit Try

            ElseIf wResult <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_AddStruct.Code & "])"
                ' Other non-Ok codes keep -255, and the message names the warehouse code.
                Exit Try
            End If

            'Commit
            If PI_CanCommit = True Then
                ' The commit happens only when this method opened the transaction; otherwise the
                ' caller commits the insert.
                Connector.Commit()
                wCommitted = False
            End If

            FncInsert = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stackFrame.GetMethod.Name
        Finally
            ' Any non-zero result, including one left by an exception, rolls back the transaction
            ' this method opened; And evaluates all three operands, which only read Boolean values
            ' here.
            If FncInsert <> 0 And PI_CanCommit = True And wCommitted = True Then
                Connector.RollBack()
                wCommitted = False
            End If

        End Try

    End Function

    '*******************************************************************************
    '機能:倉庫マスタを更新する
    '
    '引数:PI_UpdStruct  :更新倉庫情報を格納した構造体
    '    :PI_CanCommit  :commit/rollback (false=Commit/Rollbackをしない,ture:する)
    '    :PO_ErrMsg     :メッセージ文字列
    '戻り:-255          :例外エラー発生
    '    :-100          :排他　 
    '     0              :正常終了
    '機能説明:
    ' 1.倉庫マスタのレコードを更新する
    '*******************************************************************************
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypSouko _
                                , ByRef PI_CanCommit As Boolean _
                                , ByRef PO_ErrMsg As String _
                                ) As Integer

        ' Same meaning as in FncInsert: True while a transaction this method opened is still
        ' uncommitted.
        Dim wCommitted As Boolean = False
        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wRtn As Integer
        ' Read after RunSql as the number of rows the UPDATE changed; any count other than exactly
        ' one is treated as failure.
        Dim wUpdCnt As Integer

        FncUpdate = -255

        Try

            PO_ErrMsg = ""

            '==========================================================================
            '==    トランザクションの開始
            '==========================================================================
            If PI_CanCommit = True Then
                wResult = Connector.BeginTrans()
                If wResult <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                wCommitted = True
            End If

            '==========================================================================
            '==    ロック
            '==========================================================================
            wRtn = FncLockMyRec(PI_UpdStruct.Code, PO_ErrMsg, PI_UpdStruct.CNTER)
            If wRtn <> 0 Then
                ' The lock's own code is returned as it is, with PO_ErrMsg already filled: -100
                ' when the counter changed, -150 when the row is gone, and -255 for other
                ' failures.
                FncUpdate = wRtn
                Exit Try
            End If

            '==========================================================================
            '==    UPDATE文文字列生成
            '==========================================================================
            wSql = ""
            wSql = "UPDATE M50_SOUKO SET "

            ' Every editable column is rewritten from the struct, so the caller must pass a
            ' complete record, typically one from GetOneSouko, and not only the changed fields;
            ' TRK_YMD and KAISYA_CD are not touched.
            wSql = wSql & " SOUKO_KM = N'" & Com06.Com06_ForSql(PI_UpdStruct.KanaName, False) & "', "
            wSql = wSql & " SOUKO_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Name, False) & "', "
            wSql = wSql & " SOUKO_RM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Remarks, False) & "', "

            wSql = wSql & " POST_NO = N'" & Com06.Com06_ForSql(PI_UpdStruct.POST_NO, False) & "', "
            wSql = wSql & " ADR1 = N'" & Com06.Com06_ForSql(PI_UpdStruct.Address1, False) & "', "

            wSql = wSql & " ADR2 = N'" & Com06.Com06_ForSql(PI_UpdStruct.Address2, False) & "', "
            wSql = wSql & " TELNO = N'" & Com06.Com06_ForSql(PI_UpdStruct.TELNO, False) & "', "

            wSql = wSql & " FAXNO = N'" & Com06.Com06_ForSql(PI_UpdStruct.Fax, False) & "', "
            wSql = wSql & " MAIL = N'" & Com06.Com06_ForSql(PI_UpdStruct.MAIL, False) & "', "

            wSql = wSql & " SOUKO_BNR_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.SOUKO_BNR_CD, False) & "', "
            wSql = wSql & " JIGYOU_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.BusinessCode, False) & "', "
            wSql = wSql & " EIG_TNT_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.SalesStaffCode, False) & "', "

            wSql = wSql & " SOUKO_KBN = " & CInt(PI_UpdStruct.SOUKO_KBN) & ", "
            wSql = wSql & " SIYO_KBN = " & CInt(PI_UpdStruct.InUseFlag) & ", "


            ' 新規のときはサーバー時間を入れる
            If PI_UpdStruct.ModifiedDate <> "" Then
                ' A non-empty ModifiedDate is written as given; an empty one takes the server
                ' time, the same rule FncInsert follows.
                wSql = wSql & " MNT_YMD = '" & Com06.Com06_ForSql(PI_UpdStruct.ModifiedDate, False) & "', "
            Else
                wSql = wSql & " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If

            wSql = wSql & " INPMAN = '" & Com06.Com06_ForSql(PI_UpdStruct.INPMAN, False) & "', "
            ' The counter is raised in SQL from its stored value, not from the struct, so each
            ' successful update adds exactly one, and a struct holding the old value will then
            ' fail FncLockMyRec.
            wSql = wSql & " CNTER = (CNTER + 1) "

            wSql = wSql & "WHERE "
            wSql = wSql & " SOUKO_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.Code, False) & "' AND "
            ' The code together with the company code selects the row, and FncLockMyRec locks it
            ' with the same key.
            wSql = wSql & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '==========================================================================
            '==    UPDATE発行
            '==========================================================================
            wResult = Connector.RunSql(wSql, wUpdCnt)

            'エラーチェック
            If wResult = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_UpdStruct.Code & "])"
                ' A lock conflict during the UPDATE itself is reported as -115.
                FncUpdate = -115
                Exit Try

            ElseIf wResult <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_UpdStruct.Code & "])"
                Exit Try
            ElseIf wUpdCnt <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_UpdStruct.Code & "])"
                ' No matching row, or more than one, leaves -255 with this message, and the
                ' Finally block rolls back when this method opened the transaction.
                Exit Try
            End If

            'Commit
            If PI_CanCommit = True Then
                Connector.Commit()
                wCommitted = False
            End If

            FncUpdate = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stackFrame.GetMethod.Name
        Finally

            ' The rollback rule is the same as in FncInsert, and it covers a failed lock as well
            ' as a failed UPDATE.
            If FncUpdate <> 0 And PI_CanCommit = True And wCommitted = True Then
                Connector.RollBack()
                wCommitted = False
            End If

        End Try

    End Function
    '*******************************************************************************
    '機能:倉庫マスタから1レコード削除する
    '
    '引数:PI_Cd         ：削除倉庫コード
    '    :PI_CanCommit  :commit/rollback (false=Commit/Rollbackをしない,ture:する)
    '    :PO_ErrMsg     :メッセージ文字列
    '戻り:-255          :例外エラー発生
    '    :-115          :排他 
    '     0             :正常終了
    '機能説明:
    ' 1.倉庫マスタからのレコードを削除する
    '*******************************************************************************
    Public Function FncDelete(ByVal PI_Cd As String _
                                , ByRef PI_CanCommit As Boolean _
                                , ByRef PO_ErrMsg As String _
                                ) As Integer

        ' Same meaning as in FncInsert: True while a transaction this method opened is still
        ' uncommitted.
        Dim wCommitted As Boolean = False
        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wRtn As Integer


        FncDelete = -255

        Try

            PO_ErrMsg = ""

            '==========================================================================
            '==    他マスタでの使用チェック
            '==========================================================================
            wRtn = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            '異常(-255)の場合
            If wRtn < 0 Then
                ' A negative result from the check leaves -255 and the check's message in
                ' PO_ErrMsg.
                Exit Try
            End If

            '在庫チェックでデータがあった場合
            If wRtn = 15 Then
                ' A 15 from the check means the warehouse is referenced elsewhere; it becomes
                ' -105, and FncDeleteCheck's message, naming the table, is kept.
                FncDelete = -105
                Exit Try
            End If

            '==========================================================================
            '==    トランザクションの開始
            '==========================================================================
            If PI_CanCommit = True Then
                wResult = Connector.BeginTrans()
                If wResult <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                wCommitted = True
            End If


            '==========================================================================
            '==    ロック
            '==========================================================================
            wRtn = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            If wRtn <> 0 Then
                ' -150 comes back when another process has already deleted the row; the lock's
                ' message is kept.
                FncDelete = wRtn
                Exit Try
            End If

            '==========================================================================
            '==    DELETE文文字列生成
            '==========================================================================
            wSql = ""
            wSql = "DELETE FROM M50_SOUKO "

            wSql = wSql & "WHERE "
            ' The DELETE uses the same code and company key that the lock used.
            wSql = wSql & " SOUKO_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            wSql = wSql & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            '==========================================================================
            '==    DELETE発行
            '==========================================================================
            wResult = Connector.RunSql(wSql, 0)

            'エラーチェック
            If wResult = Com01Def.Com01Err.LockErr Then
                ' EXCLUSIVE
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                FncDelete = -115
                Exit Try

            ElseIf wResult <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                Exit Try
            End If

            '==========================================================================
            '==    他の倉庫系マスタのレコード削除
            '==========================================================================
            wRtn = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            If wRtn < 0 Then
                Exit Try
            End If

            'Commit
            If PI_CanCommit = True Then
                Connector.Commit()
                wCommitted = False
            End If
            ' Success requires the usage check, the lock, the DELETE and the dependent cleanup to
            ' have passed, in that order.
            FncDelete = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stackFrame.GetMethod.Name
        Finally
            ' The rollback rule is the same as in FncInsert, so a -105 or -150 result rolls back
            ' the empty transaction this method opened.
            If FncDelete <> 0 And PI_CanCommit = True And wCommitted = True Then
                Connector.RollBack()
                wCommitted = False
            End If

        End Try

    End Function

    '*******************************************************************************
    '機能:レコードをロック
    '
    '引数:PI_Cd：ロックする倉庫コード
    '   :PO_ErrMsg    :メッセージ文字列
    '   :PI_OldCnter:カウンタ
    '戻り:-255          :例外エラー発生
    '     0             :正常終了
    '機能説明:
    ' 1.入力された倉庫コードのレコードをUPDLOCK
    '　カウンタをチェック
    '*******************************************************************************
    Public Function FncLockMyRec(ByVal PI_Cd As String _
                                 , ByRef PO_ErrMsg As String _
                                 , Optional ByVal PI_OldCnter As Integer = -1 _
                                 ) As Integer

        ' Locks one warehouse row and optionally checks its counter, returning 0, -100, -150 or
        ' -255; FncUpdate and FncDelete call it after opening their transaction.
        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wDs As DataSet = Nothing

        FncLockMyRec = -255

        Try

            PO_ErrMsg = ""

            wSql = ""
            ' On SQL Server the UPDLOCK hint stops other sessions from taking an update lock on
            ' the row until the current transaction ends; without an open transaction the lock
            ' ends with the statement.
            wSql = "SELECT CNTER FROM M50_SOUKO WITH (UPDLOCK) "

            wSql = wSql & "WHERE "
            wSql = wSql & " SOUKO_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            wSql = wSql & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "


            wDs = New DataSet
            wResult = Connector.ExecuteAdapter(wSql, wDs, "")

            'エラーチェック
            If wResult = Com01Def.Com01Err.LockErr Then
                ' A lock timeout or conflict here keeps -255, not the -115 the write methods use
                ' for the same kind of conflict.
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                Exit Try
            ElseIf wResult = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                ' Inv means the key no longer exists, which is reported as -150.
                FncLockMyRec = -150
                Exit Try
            ElseIf wResult <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                Exit Try
            End If

            '他のカウンタは？
            If PI_OldCnter <> -1 Then
                ' The counter stored now is compared with the one the caller read; for example 5
                ' against 6 gives -100 and the row is left unchanged.
                If PI_OldCnter <> CInt(wDs.Tables(0).Rows(0)("CNTER")) Then
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    PO_ErrMsg = PO_ErrMsg & "(倉庫マスタ　倉庫コード[" & PI_Cd & "])"
                    FncLockMyRec = -100
                    Exit Try
                End If
            End If

            ' On success the DataSet is disposed here, so the Finally block has nothing left to
            ' release.
            wDs.Dispose()
            wDs = Nothing

            FncLockMyRec = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stackFrame.GetMethod.Name
        Finally
            Try
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
    '*******************************************************************************
    '機能:倉庫が使用されているかのチェック
    '引数:PI_DelCd：削除チェックする倉庫コード
    '    :PO_ErrMsg    :メッセージ文字列
    '戻り:-255          :例外エラー発生
    '    :15            :他データで使用されている
    '     0             :正常終了
    '機能説明:
    '*******************************************************************************
    Public Function FncDeleteCheck(ByVal PI_DelCd As String _
                                    , ByRef PO_ErrMsg As String _
                                    ) As Integer

        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wDs As DataSet = Nothing
        ' Each entry names a table, the display name used in the message, and the column holding
        ' the warehouse code.
        Dim wChkStruct As typDelCheck
        Dim wChk As New List(Of typDelCheck)

        FncDeleteCheck = -255

        Try

            PO_ErrMsg = ""

            ' The list is built fresh on each call; the order of the entries is the order in which
            ' the tables are checked.
            wChkStruct = New typDelCheck
            wChkStruct.SetValue("M52_HIN", "商品マスタ", "SOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D02_MIT_BD", "見積データ", "SOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D07_JYU_BD", "受注データ", "SOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D12_URI_BD", "売上データ", "SOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D22_HTU_BD", "発注データ", "SOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D32_SIR_BD", "仕入データ", "SOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            ' D41_NYUSYU_HD is listed three times with three different columns, so a reference
            ' through any one of them blocks the delete.
            wChkStruct.SetValue("D41_NYUSYU_HD", "入出庫データ", "NYUSOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D41_NYUSYU_HD", "入出庫データ", "SYUSOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D41_NYUSYU_HD", "入出庫データ", "IDOSOUKO_CD")
            wChk.Add(wChkStruct)


            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D42_NYUSYU_BD", "入出庫データ", "SOUKO_CD")
            wChk.Add(wChkStruct)


            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D61_PRD_HD", "生産データ", "SOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D62_PRD_BD", "入出庫データ", "SOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("D62_PRD_BD", "入出庫データ", "SOUKO_CD")
            wChk.Add(wChkStruct)


            ' The tables are checked in list order, and the loop stops at the first one with a
            ' matching row, so the message names only that table.
            For ii As Integer = 0 To wChk.Count - 1

                wSql = ""
                ' The query selects only the code column because only the presence of a row
                ' matters, and it is limited to the current company.
                wSql = "SELECT " & wChk(ii).ColNm & " FROM " & wChk(ii).TableName & " WHERE "
                wSql = wSql & wChk(ii).ColNm & " = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' "
                wSql = wSql & " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                wDs = New DataSet
                wResult = Connector.ExecuteAdapter(wSql, wDs, "")

                'エラーチェック
                If wResult = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この倉庫は使用されているため削除できません(" & wChk(ii).TableDisplayName & "　倉庫コード[" & PI_DelCd & "])"
                    ' 15 marks "in use", and FncDelete turns it into -105.
                    FncDeleteCheck = 15
                    Exit Try

                ElseIf wResult <> Com01Def.Com01Err.Inv Then
                    ' Any other code is reported as a failed check and keeps -255.
                    PO_ErrMsg = "使用チェックに失敗しました(" & wChk(ii).TableDisplayName & "　倉庫コード[" & PI_DelCd & "])"
                    Exit Try
                End If
                ' The DataSet is disposed before the next table's query creates a new one.
                wDs.Dispose()
            Next

            FncDeleteCheck = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stackFrame.GetMethod.Name
        End Try

    End Function


    '*******************************************************************************
    '機能:他の倉庫系マスタのレコード削除
    '
    '引数:PI_DelCd：削除する倉庫コード
    '    :PO_ErrMsg    :メッセージ文字列
    '戻り:-255          :例外エラー発生
    '     0             :正常
    '*******************************************************************************
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String _
                                    , ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' Removes the warehouse's rows from the two dependent tables below, locking each table's
        ' rows before deleting them; FncDelete calls it after deleting the master row.
        Dim wResult As Com01Def.Com01Err
        Dim wSql As String
        Dim wDs As DataSet = Nothing
        Dim wChkStruct As typDelCheck
        Dim wChk As New List(Of typDelCheck)

        FncDeleteOtherMst = -255

        Try

            PO_ErrMsg = ""

            ' The per-warehouse product stock master and the per-warehouse product totals are the
            ' tables cleared together with the warehouse.
            wChkStruct = New typDelCheck
            wChkStruct.SetValue("M53_SOUKO_HIN", "倉庫別商品在庫マスタ", "SOUKO_CD")
            wChk.Add(wChkStruct)

            wChkStruct = New typDelCheck
            wChkStruct.SetValue("R31_SOUKO_HIN", "倉庫別商品累計", "SOUKO_CD")
            wChk.Add(wChkStruct)


            For ii As Integer = 0 To wChk.Count - 1

                wSql = ""
                ' The UPDLOCK SELECT both tests whether rows exist and locks them for the rest of
                ' the transaction before the DELETE.
                wSql = "SELECT " & wChk(ii).ColNm & " FROM " & wChk(ii).TableName & " WITH (UPDLOCK) WHERE "
                wSql = wSql & " " & wChk(ii).ColNm & " = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' AND "
                wSql = wSql & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                ' The previous iteration's DataSet is released before a new one is created; the
                ' last one is released in the Finally block.
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                End If
                wDs = New DataSet
                wResult = Connector.ExecuteAdapter(wSql, wDs, "")

                ' A DELETE is sent only when the SELECT found rows; Inv means there is nothing to
                ' remove and the loop moves on.
                If wResult = Com01Def.Com01Err.Ok Then
                    ' データが取得された場合は削除

                    wSql = ""
                    wSql = "DELETE FROM " & wChk(ii).TableName & " WHERE "
                    wSql = wSql & " " & wChk(ii).ColNm & " = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' AND "
                    wSql = wSql & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                    wResult = Connector.RunSql(wSql, 0)

                    ' Only a negative DELETE result is treated as failure; other codes are
                    ' accepted.
                    If wResult < 0 Then
                        PO_ErrMsg = wChk(ii).TableDisplayName & "からの削除に失敗しました" & _
                                    "(倉庫コード[" & PI_DelCd & "])"
                        Exit Try
                    End If

                ElseIf wResult <> Com01Def.Com01Err.Inv Then
                    ' A SELECT result other than Ok or Inv stops the loop with -255 and names the
                    ' table.
                    PO_ErrMsg = wChk(ii).TableDisplayName & "からの削除に失敗しました" & _
                                "(倉庫コード[" & PI_DelCd & "])"
                    Exit Try
                End If
            Next

            ' 0 means both tables are free of rows for this code, whether or not any had to be
            ' deleted.
            FncDeleteOtherMst = 0

        Catch ex As Exception
            Dim stackTrace As New StackTrace()
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stackFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stackFrame.GetMethod.Name
        Finally
            Try
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '構造体-----------------------------------------------------

    '********************************************************
    '*  倉庫マスタ　データクラス
    '*********************************************************
    Public Structure gtypSouko
        ''' <summary>
        ''' Together with the company code, Code is the key that FncUpdate, FncDelete and
        ''' FncLockMyRec use in their WHERE clauses.
        ''' </summary>
        Dim Code As String              '倉庫コード
        Dim Name As String              '倉庫名
        Dim Remarks As String           '倉庫略称
        Dim KanaName As String          '倉庫カナ名

        Dim POST_NO As String           '郵便番号
        Dim Address1 As String          '住所１
        Dim Address2 As String          '住所２
        Dim TELNO As String             '電話番号
        Dim Fax As String               'ファックス番号
        Dim MAIL As String              'メールアドレス

        Dim SOUKO_BNR_CD As String      '倉庫部門コード
        ''' <summary>
        ''' SOUKO_BNR_NM is filled only by SetToStruct from a join; FncInsert and FncUpdate do not
        ''' write it back.
        ''' </summary>
        Dim SOUKO_BNR_NM As String      '倉庫部門名
        Dim BusinessCode As String      '事業所コード
        ''' <summary>
        ''' BusinessRemarks and SalesStaffRemarks are read-only names from the joins, like
        ''' SOUKO_BNR_NM.
        ''' </summary>
        Dim BusinessRemarks As String   '事業所名
        Dim SalesStaffCode As String    '営業担当者コード
        Dim SalesStaffRemarks As String '営業担当者名

        Dim SOUKO_KBN As FKDef.genmSoukoKbn    '倉庫区分
        Dim InUseFlag As FKDef.genmSiyoKbn     '使用区分

        ''' <summary>
        ''' Dates are held as "yyyy/MM/dd HH:mm:ss" text, and an empty string makes the write
        ''' methods use the server time instead.
        ''' </summary>
        Dim RegisteredDate As String    '登録日付
        Dim ModifiedDate As String      '更新日付
        Dim INPMAN As String            '入力者
        ''' <summary>
        ''' Holds the counter read from the row, which FncUpdate passes to FncLockMyRec for the
        ''' concurrency check.
        ''' </summary>
        Dim CNTER As Integer            'カウンタ

        Dim KousinSiji As MstDef.defKousin      '更新指示

        '変数/配列の初期化
        Public Sub Initialize()

            Code = ""
            Name = ""
            Remarks = ""
            KanaName = ""

            POST_NO = ""
            Address1 = ""
            Address2 = ""
            TELNO = ""
            Fax = ""
            MAIL = ""

            SOUKO_BNR_CD = ""
            SOUKO_BNR_NM = ""
            BusinessCode = ""
            BusinessRemarks = ""
            SalesStaffCode = ""
            SalesStaffRemarks = ""

            ' A freshly initialized record is in-house and in use.
            SOUKO_KBN = FKDef.genmSoukoKbn.Jisya
            InUseFlag = FKDef.genmSiyoKbn.SiyoOn

            RegisteredDate = ""
            ModifiedDate = ""
            INPMAN = ""
            ' -1 is also the value FncLockMyRec treats as "skip the counter comparison", so
            ' FncUpdate with a struct that was never filled from a read updates without checking
            ' whether the row changed.
            CNTER = -1  'DBの値と絶対不一致値をInit

            KousinSiji = MstDef.defKousin.Skip

        End Sub
    End Structure

    '********************************************************
    '*  倉庫マスタ　検索用構造体
    '*********************************************************
    Public Structure gtypSearch
        ''' <summary>
        ''' An empty string in any String field below means its WHERE clause is left out; FromCode
        ''' and ToCode are inclusive bounds on the code.
        ''' </summary>
        Dim FromCode As String                  '倉庫コード(從)
        Dim ToCode As String                    '倉庫コード(終)
        Dim Cd_Not As String                    '倉庫コード(以外)
        Dim Cd_Like As String                   '倉庫コード(部分一致)
        Dim Nm_Like As String                   '倉庫名称(部分一致)
        Dim Km_Like As String                   '倉庫カナ名称(部分一致)
        Dim Rm_Like As String                   '倉庫略称(部分一致)
        Dim PostNo As String                    '郵便番号
        Dim Adr_Like As String                  '住所(部分一致)

        Dim Phone As String                     '電話番号
        Dim Fax As String                       'FAX番号
        Dim Mail As String                      'メールアドレス

        Dim SoukoBnrCd As String                '倉庫部門コード
        Dim BusinessCode As String              '事業所コード
        Dim SalesStaffCode As String            '営業担当者コード

        ''' <summary>
        ''' Uses this class's enmFindSoukoKbn, whose All value of -1 disables the filter.
        ''' </summary>
        Dim SoukoKbn As enmFindSoukoKbn         '倉庫区分
        Dim InUse As MstDef.defFindSiyoKbn    '使用区分

        Dim TrkDate1 As String                  '登録日(從)
        Dim TrkDate2 As String                  '登録日(終)
        Dim MntDate1 As String                  '更新日(從)
        Dim MntDate2 As String                  '更新日(終)

        Dim Inpman As String                    '入力者
        ''' <summary>
        ''' -1 disables the counter filter; any other value requires an exact match.
        ''' </summary>
        Dim Cnter As Integer                    'カウンタ

        ''' <summary>
        ''' Chooses the ORDER BY in FncMakeSqlRead: 1 and 2 select the alternative orders, and 0 or
        ''' any other value gives ascending code.
        ''' </summary>
        Dim Junjo As Integer                    'ソート順

        '変数/配列の初期化
        Public Sub Initialize()

            FromCode = ""
            ToCode = ""
            Cd_Not = ""
            Cd_Like = ""
            Nm_Like = ""
            Km_Like = ""
            Rm_Like = ""
            PostNo = ""
            Adr_Like = ""

            Phone = ""
            Fax = ""
            Mail = ""

            SoukoBnrCd = ""
            BusinessCode = ""
            SalesStaffCode = ""

            SoukoKbn = enmFindSoukoKbn.All
            InUse = MstDef.defFindSiyoKbn.All

            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""

            Inpman = ""
            ' -1 keeps the counter filter off after a reset.
            Cnter = -1  'DBの値と絶対不一致値をInit

            Junjo = 0

        End Sub
    End Structure

    '********************************************************
    '*  削除チェック　用構造体
    '*********************************************************
    Private Structure typDelCheck
        ''' <summary>
        ''' Table and column names are joined into SQL text as they are, so entries must hold real
        ''' identifiers.
        ''' </summary>
        Dim TableName As String             'テーブル名
        Dim TableDisplayName As String      'テーブル名(表示用)
        Dim ColNm As String                 'カラム名

        ''' <summary>
        ''' Fills all three fields in one call so that each check entry is built in a single line.
        ''' </summary>
        Public Sub SetValue(ByVal PI_tblNm As String _
                                    , ByVal PI_JpnNm As String _
                                    , ByVal PI_ColNm As String)
            TableName = PI_tblNm
            TableDisplayName = PI_JpnNm
            ColNm = PI_ColNm

        End Sub

    End Structure


    '列挙体-----------------------------------------------------

    '倉庫区分(検索用)
    Public Enum enmFindSoukoKbn
        ''' <summary>
        ''' -1 is a search-only sentinel, never compared with the column, because FncMakeSqlRead
        ''' adds no condition for it.
        ''' </summary>
        All = -1                '全て
        ''' <summary>
        ''' 0 has no branch in the SQL CASE and falls into its ELSE label, while 1 and 2 get their
        ''' own labels.
        ''' </summary>
        ZaikoNotNeed = 0        '在庫管理不要
        InHouse = 1             '自社
        Consigned = 2           '預け
    End Enum

End Class
