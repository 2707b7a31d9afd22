''' <summary>
''' Reads, adds, updates and deletes rows of M34_CHOKUSOSAKI for the company code in gstrKaiCd,
''' sending every statement through the Com01 object given to the constructor. Both GetChokuso
''' overloads build their SELECT from the shared m_Joken conditions, which callers fill in
''' beforehand; GetOneChokuso overwrites those conditions with a single-code lookup. FncInsert,
''' FncUpdate and FncDelete can open and commit their own transaction, and roll it back on failure.
''' Update and delete first lock the row through FncLockMyRec, and update also compares and
''' increments CNTER as a version number. Delete first runs FncDeleteCheck against the order and
''' purchase headers, and every method reports 0 for success, 15 for no rows or in use, and negative
''' codes with a message in PO_ErrMsg.
''' </summary>
Public Class CLS_M34_Chokuso

#Region "定数・変数"
    Private Const C_CLASS_NAME As String = "CLS_M34_Chokuso"

    ''' <summary>
    ''' Every query, statement and transaction call in this class goes through this object. The
    ''' constructor sets it and rejects Nothing.
    ''' </summary>
    Public Database As Com01

    ''' <summary>
    ''' Search conditions read by FncMakeSqlRead. Callers set fields here before calling GetChokuso.
    ''' The constructor and GetOneChokuso both reset it, so a GetOneChokuso call discards any
    ''' conditions the caller had set.
    ''' </summary>
    Public m_Joken As gtypSearch
#End Region
#Region " Newコンストラクタ "
    ''' <summary>
    ''' Because Database can never be Nothing after construction, the later methods never check it.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)

        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M34_Chokuso初期化エラー  PI_Com01がNothingです")
        End If
        Database = PI_Com01

        ' With every condition at its empty or sentinel value, a GetChokuso call made before any
        ' conditions are set filters only on the company and sorts by code ascending.
        m_Joken.Initialize()

    End Sub
#End Region

#Region "直送先マスタ読み込み"
    ''' <summary>
    ''' 直送先マスタ読み込み
    ''' </summary>
    Public Function GetChokuso(ByRef PO_DataList As List(Of gtypChokuso),
                              ByRef PO_ErrMsg As String) As Integer

        Dim ComRtn As Com01Def.Com01Err
        Dim sSql As String
        Dim ds As DataSet = Nothing
        Dim wStruct As New gtypChokuso

        ' The result stays -255 unless a Return replaces it. Every Exit Function path and the
        ' Catch path therefore report -255, with PO_ErrMsg explaining why.
        GetChokuso = -255

        Try

            PO_ErrMsg = ""

            ' A Nothing list can't be cleared or filled, so the call stops here with -255.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "直送先データを設定するリストがNothingです"
                Exit Function
            End If

            ' The list is cleared before the read so it holds only this call's rows. On no data
            ' (15) or on a later failure it is left empty.
            PO_DataList.Clear()

            '直送先マスタ読み込みSQL作成
            sSql = ""
            sSql = FncMakeSqlRead()

            ds = New DataSet

            '直送先マスタ読み込み実行
            ComRtn = Database.ExecuteAdapter(sSql, ds, "")
            ' A negative result from ExecuteAdapter is treated as a read failure and returns -255.
            If ComRtn < 0 Then
                PO_ErrMsg = "直送先マスタの読み込みに失敗しました。"
                Exit Function
            End If

            '該当データなし
            If ComRtn = Com01Def.Com01Err.Inv Then

                ' 15 means no matching rows. The caller sees an empty list, not an error.
                GetChokuso = 15

                ds.Dispose()
                ds = Nothing


                Exit Function
            End If

            ' The adapter was given an empty table name, and the rows are read from the first
            ' table of the DataSet.
            With ds.Tables(0)
                'データリストの作成
                For i As Integer = 0 To .Rows.Count - 1
                    ' SetToStruct re-initializes wStruct for each row, so no value carries over
                    ' from the previous row.
                    SetToStruct(.Rows(i), wStruct)
                    ' gtypChokuso is a Structure, so Add stores a copy, and reusing the single
                    ' wStruct for every row does not make the list entries share data.
                    PO_DataList.Add(wStruct)
                Next
            End With

            ds.Dispose()
            ds = Nothing

            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' class and method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString() & vbNewLine &
                        st.GetMethod().Name
        Finally
            'データセットの解放
            Try
                ' On the success and no-data paths ds was already set to Nothing, so this only
                ' disposes after a failed read or an exception. Errors from Dispose are swallowed
                ' so they can't replace the result.
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch agex As Exception

            End Try

        End Try

    End Function

    ''' <summary>
    ''' 直送先データを直送先構造体にセットする
    ''' </summary>
    ''' <param name="PI_DataRow">           (INP)直送先データテーブル</param>
    ''' <param name="PO_Struct">            (OUT)直送先件数データ</param>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypChokuso)

        ' Every field is assigned below except KousinSiji. Initialize is what resets that one to
        ' Skip for each row.
        PO_Struct.Initialize()

        ' The CS.* columns are assigned directly with implicit conversion, so each of them must
        ' hold a non-null value of a convertible type for the assignment to succeed.
        With PI_DataRow

            PO_Struct.Code = .Item("CHOKUSO_CD")
            PO_Struct.Name1 = .Item("CHOKUSO_NM1")
            PO_Struct.Name2 = .Item("CHOKUSO_NM2")
            PO_Struct.KEISYO_NM = .Item("KEISYO_NM")
            PO_Struct.KanaName = .Item("CHOKUSO_KM")
            PO_Struct.ShortName = .Item("CHOKUSO_RM")
            PO_Struct.POST_NO = .Item("POST_NO")
            PO_Struct.Address1 = .Item("ADR1")
            PO_Struct.Address2 = .Item("ADR2")
            PO_Struct.Address3 = .Item("ADR3")
            PO_Struct.Address4 = .Item("ADR4")
            PO_Struct.TELNO = .Item("TELNO")
            PO_Struct.Fax = .Item("FAXNO")
            PO_Struct.MAIL = .Item("MAIL")
            PO_Struct.URL = .Item("URL")
            PO_Struct.Remarks = .Item("BIKOU")
            PO_Struct.SIRSK_CD = .Item("SIRSK_CD")
            ' SIRSK_RM, UNSOU_NM, JIGYOU_RM and TAN_NM come from the left-joined masters through
            ' IsNull. A missing master row therefore arrives as "" rather than DBNull.
            PO_Struct.SIRSK_RM = .Item("SIRSK_RM")
            PO_Struct.UNSOU_CD = .Item("UNSOU_CD")
            PO_Struct.UNSOU_NM = .Item("UNSOU_NM")
            PO_Struct.BusinessCode = .Item("JIGYOU_CD")
            PO_Struct.BusinessShortName = .Item("JIGYOU_RM")
            PO_Struct.UseCategory = .Item("SIYO_KBN")
            PO_Struct.RegisteredDate = .Item("TRK_YMD")
            PO_Struct.UpdatedDate = .Item("MNT_YMD")
            PO_Struct.INPMAN = .Item("INPMAN")
            ' The CNTER read here is the version value that FncUpdate later passes to FncLockMyRec
            ' for its concurrency check.
            PO_Struct.CNTER = .Item("CNTER")
            PO_Struct.TAN_NM = .Item("TAN_NM")
        End With

    End Sub
#End Region

#Region "直送先マスタデータテーブル作成"
    ''' <summary>
    ''' 直送先マスタデータテーブルの作成
    ''' </summary>
    Public Function GetChokuso(ByRef PO_Ds As DataSet,
                               ByRef PI_TableNm As String,
                               ByRef PO_ErrMsg As String) As Integer

        Dim ComRtn As Com01Def.Com01Err
        Dim sSql As String

        ' Same read as the list overload, but the rows are left in the caller's DataSet under
        ' PI_TableNm. The caller owns and disposes PO_Ds, which is why there is no Finally here.
        GetChokuso = -255

        Try

            PO_ErrMsg = ""

            ' A Nothing DataSet ends the call with -255 and a message.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "直送先データを設定するDataSetがNothingです"
                Exit Function
            End If

            '直送先マスタ読み込みSQL作成
            sSql = ""
            sSql = FncMakeSqlRead()

            '直送先マスタ読み込み実行
            ComRtn = Database.ExecuteAdapter(sSql, PO_Ds, PI_TableNm)
            ' Negative adapter results are read failures and return -255. Only the value Inv is
            ' reported as 15 below.
            If ComRtn < 0 Then
                PO_ErrMsg = "直送先マスタの読み込みに失敗しました。"
                Exit Function
            End If

            '該当データなし
            If ComRtn = Com01Def.Com01Err.Inv Then

                ' No rows is returned as 15. Whatever ExecuteAdapter left in PO_Ds is not touched
                ' here.
                Return 15

            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString() & vbNewLine &
                        st.GetMethod().Name

        End Try

    End Function
#End Region

#Region "直送先マスタ取得用SQL文字列の取得"
    ''' <summary>
    ''' 直送先マスタ取得用SQL取得
    ''' </summary>
    Private Function FncMakeSqlRead() As String
        Dim sSql As New System.Text.StringBuilder

        sSql.Length = 0

        'SQL文の作成
        sSql.AppendLine("SELECT ")
        ' Selects every destination column plus four display names from the joined masters. IsNull
        ' turns a missing master row into "" so SetToStruct can assign it.
        sSql.AppendLine(" CS.* , ")
        sSql.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM, ")
        sSql.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        sSql.AppendLine(" IsNull(UN.UNSOU_NM, '') AS UNSOU_NM, ")
        sSql.AppendLine(" IsNull(TA.TAN_NM, '') AS TAN_NM ")

        sSql.AppendLine("FROM ")
        sSql.AppendLine(" M34_CHOKUSOSAKI AS CS")
        '仕入先マスタ
        sSql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
        ' Each join also matches KAISYA_CD, so a master row with the same code under another
        ' company is never picked up.
        sSql.AppendLine("  SK.SIRSK_CD = CS.SIRSK_CD AND ")
        sSql.AppendLine("  SK.KAISYA_CD = CS.KAISYA_CD ")

        '事業所マスタ
        sSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sSql.AppendLine("  JG.JIGYOU_CD = CS.JIGYOU_CD AND ")
        sSql.AppendLine("  JG.KAISYA_CD = CS.KAISYA_CD ")

        '運送業者マスタ
        sSql.AppendLine(" LEFT JOIN M35_UNSOU AS UN ON ")
        sSql.AppendLine("  UN.UNSOU_CD = CS.UNSOU_CD AND ")
        sSql.AppendLine("  UN.KAISYA_CD = CS.KAISYA_CD ")

        '担当者マスタ
        sSql.AppendLine(" LEFT JOIN M29_TANTO AS TA ON ")
        ' The staff master is joined on INPMAN, so TAN_NM is the name of whoever last entered or
        ' changed the row.
        sSql.AppendLine("  TA.TAN_CD = CS.INPMAN AND ")
        sSql.AppendLine("  TA.KAISYA_CD = CS.KAISYA_CD ")

        With m_Joken

            ' WHERE is always written. Every optional condition ends in AND, and the company
            ' condition closes the chain, so the clause is valid for any subset of conditions. For
            ' example, with only CodeFrom = "A01" it reads WHERE CS.CHOKUSO_CD >= 'A01' AND
            ' CS.KAISYA_CD = '<company>'.
            sSql.AppendLine("WHERE ")
            If .CodeFrom <> "" Then
                ' CodeFrom and CodeTo are inclusive bounds. GetOneChokuso sets both to the same
                ' code to get an exact match.
                sSql.AppendLine(" CS.CHOKUSO_CD >= '" & EscapeQuote(.CodeFrom) & "' AND ")
            End If
            If .CodeTo <> "" Then
                sSql.AppendLine(" CS.CHOKUSO_CD <= '" & EscapeQuote(.CodeTo) & "' AND ")
            End If
            If .Cd_Not <> "" Then
                sSql.AppendLine(" CS.CHOKUSO_CD <> '" & EscapeQuote(.Cd_Not) & "' AND ")
            End If
            If .Cd_Like <> "" Then
                ' The code pattern is wrapped in % on both sides, so it matches the value anywhere
                ' in the code.
                sSql.AppendLine(" CS.CHOKUSO_CD LIKE '%" & Com06_ForSql(.Cd_Like, False) & "%' AND ")
            End If
            If .Nm_Like <> "" Then
                ' The name filter matches either name column. The parentheses keep the OR from
                ' breaking out of the surrounding AND chain.
                sSql.AppendLine(
                    " (CS.CHOKUSO_NM1 LIKE N'%" & Com06_ForSql(.Nm_Like, False) & "%' OR " &
                     "CS.CHOKUSO_NM2 LIKE N'%" & Com06_ForSql(.Nm_Like, False) & "%') AND ")
            End If
            If .Km_Like <> "" Then
                sSql.AppendLine(" CS.CHOKUSO_KM LIKE N'%" & Com06_ForSql(.Km_Like, False) & "%' AND ")
            End If
            If .Rm_Like <> "" Then
                ' Rm_Like filters on the joined supplier short name SK.SIRSK_RM, not on the
                ' destination's own CHOKUSO_RM. Rows with no matching supplier have NULL there and
                ' are excluded whenever this condition is set.
                sSql.AppendLine(" SK.SIRSK_RM LIKE N'%" & Com06_ForSql(.Rm_Like, False) & "%' AND ")
            End If
            If .SirskCd <> "" Then
                sSql.AppendLine(" CS.SIRSK_CD = '" & EscapeQuote(.SirskCd) & "' AND ")
            End If
            If .PostNo <> "" Then
                ' Postal code, phone, fax, mail and URL are exact matches, not LIKE patterns.
                sSql.AppendLine(" CS.POST_NO = N'" & Com06_ForSql(.PostNo, False) & "' AND ")
            End If
            If .Adr_Like <> "" Then
                ' The address pattern is tried against all four address lines, and a hit in any
                ' one of them is enough.
                sSql.AppendLine(
                  " (CS.ADR1 LIKE N'%" & Com06_ForSql(.Adr_Like, False) & "%' OR " &
                   "CS.ADR2 LIKE N'%" & Com06_ForSql(.Adr_Like, False) & "%' OR " &
                   "CS.ADR3 LIKE N'%" & Com06_ForSql(.Adr_Like, False) & "%' OR " &
                   "CS.ADR4 LIKE N'%" & Com06_ForSql(.Adr_Like, False) & "%') AND ")
            End If
            If .Phone <> "" Then
                sSql.AppendLine(" CS.TELNO = N'" & Com06_ForSql(.Phone, False) & "' AND ")
            End If
            If .Fax <> "" Then
                sSql.AppendLine(" CS.FAXNO = N'" & Com06_ForSql(.Fax, False) & "' AND ")
            End If
            If .Mail <> "" Then
                sSql.AppendLine(" CS.MAIL = N'" & Com06_ForSql(.Mail, False) & "' AND ")
            End If
            If .Url <> "" Then
                sSql.AppendLine(" CS.URL = N'" & Com06_ForSql(.Url, False) & "' AND ")
            End If

            If .UnsouCd <> "" Then
                sSql.AppendLine(" CS.UNSOU_CD = '" & EscapeQuote(.UnsouCd) & "' AND ")
            End If
            If .BusinessCode <> "" Then
                sSql.AppendLine(" CS.JIGYOU_CD = '" & EscapeQuote(.BusinessCode) & "' AND ")
            End If
            ' The enum is written as its number. The All value means the use category is not
            ' filtered at all.
            If .UseCategory <> MstDef.defFindSiyoKbn.All Then
                sSql.AppendLine(" CS.SIYO_KBN = " & .UseCategory & " AND ")
            End If
            If .TrkDate1 <> "" Then
                ' The registration and update date bounds are inclusive and compare the column
                ' against the literal exactly as the caller gave it.
                sSql.AppendLine(" CS.TRK_YMD >= '" & EscapeQuote(.TrkDate1) & "' AND ")
            End If
            If .TrkDate2 <> "" Then
                sSql.AppendLine(" CS.TRK_YMD <= '" & EscapeQuote(.TrkDate2) & "' AND ")
            End If

            If .MntDate1 <> "" Then
                sSql.AppendLine(" CS.MNT_YMD >= '" & EscapeQuote(.MntDate1) & "' AND ")
            End If
            If .MntDate2 <> "" Then
                sSql.AppendLine(" CS.MNT_YMD <= '" & EscapeQuote(.MntDate2) & "' AND ")
            End If
            If .Inpman <> "" Then
                sSql.AppendLine(" CS.INPMAN = '" & EscapeQuote(.Inpman) & "' AND ")
            End If

            ' -1, the Initialize default, means no CNTER filter.
            If .Cnter <> -1 Then
                sSql.AppendLine(" CS.CNTER = " & .Cnter & " AND ")
            End If
            ' The company condition is always last and has no trailing AND, which is what closes
            ' the chain built above.
            sSql.AppendLine(" CS.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Junjo 1 sorts codes descending. Any other value, including the default 0, sorts
            ' ascending.
            Select Case .Junjo
                Case 1
                    sSql.AppendLine("ORDER BY CS.CHOKUSO_CD DESC ")
                Case Else
                    sSql.AppendLine("ORDER BY CS.CHOKUSO_CD ASC ")
            End Select

        End With

        Return sSql.ToString

    End Function
#End Region

#Region "SQL文字列のエスケープ"
    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Value">         (INP)埋め込む値</param>
    ''' <returns>エスケープ後の文字列</returns>
    Private Function EscapeQuote(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value stays inside its '...' literal. For example,
        ' O'Neil becomes O''Neil.
        Return Replace(PI_Value, "'", "''")
    End Function
#End Region

#Region "１件取得"
    ''' <summary>
    ''' 直送先１件取得
    ''' </summary>
    ''' <param name="PI_Cd">            (INP)検索する直送先コード</param>
    ''' <param name="PO_Data">          (OUT)直送先データ</param>
    ''' <param name="PO_ErrMsg">        (OUT)エラーメッセージ</param>
    ''' <param name="PI_SiyoKbn">       (INP)省略可能・使用区分(defFindSiyoKbn.All:すべてを読む)</param>
    ''' <returns>0:正常　0以外:エラー</returns>
    Public Function GetOneChokuso(ByVal PI_Cd As String, ByRef PO_Data As gtypChokuso,
                                ByRef PO_ErrMsg As String,
                                Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.All) As Integer


        Dim ComRtn As Com01Def.Com01Err
        Dim sSql As String
        Dim ds As DataSet = Nothing

        ' Stays -255 on read failure or an exception.
        GetOneChokuso = -255

        Try

            PO_ErrMsg = ""

            '構造体の初期化
            PO_Data.Initialize()

            '直送先読み込み条件の初期化
            m_Joken.Initialize()
            ' Resets the shared conditions and uses CodeFrom = CodeTo for an exact match on one
            ' code. Any conditions the caller had put in m_Joken are lost.
            m_Joken.CodeFrom = PI_Cd
            m_Joken.CodeTo = PI_Cd
            ' The optional PI_SiyoKbn defaults to All, which reads the code whatever its use
            ' category.
            m_Joken.UseCategory = PI_SiyoKbn


            '直送先マスタ読み込みSQL作成
            sSql = ""
            sSql = FncMakeSqlRead()

            ds = New DataSet

            '直送先マスタ読み込み実行
            ComRtn = Database.ExecuteAdapter(sSql, ds, "")
            If ComRtn < 0 Then
                PO_ErrMsg = "直送先マスタの読み込みに失敗しました。"
                Exit Function
            End If

            '該当データなし
            If ComRtn = Com01Def.Com01Err.Inv Then

                ' 15 means no row for this code, or none with the requested use category.
                GetOneChokuso = 15

                ds.Dispose()
                ds = Nothing


                Exit Function
            End If

            ' Only the first row is used. FncMakeSqlRead sorts by code, and the code filter is an
            ' exact match.
            SetToStruct(ds.Tables(0).Rows(0), PO_Data)

            ds.Dispose()
            ds = Nothing

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString() & vbNewLine &
                        st.GetMethod().Name
        Finally
            'データセットの解放
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch agex As Exception

            End Try

        End Try

    End Function
#End Region

#Region "直送先マスタ追加処理"
    ''' <summary>
    ''' 直送先マスタへ明細を追加する
    ''' </summary>
    ''' <param name="PI_AddStruct">         (INP)追加する明細情報</param>
    ''' <param name="PI_CanCommit">         (INP)True=関数内でコミットする, False=コミットしない</param>
    ''' <param name="PO_ErrMsg">            (OUT)エラーメッセージ</param>
    ''' <returns>0:正常  0以外:エラー</returns>
    Public Function FncInsert(ByRef PI_AddStruct As gtypChokuso,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        Dim ComRtn As Com01Def.Com01Err
        ' True only while a transaction this call opened is still open. The Finally block uses it
        ' to roll back only its own transaction, never the caller's.
        Dim bSwTrn As Boolean = False
        Dim sSql As New System.Text.StringBuilder

        FncInsert = -255


        Try

            PO_ErrMsg = ""

            ' With PI_CanCommit False, no transaction is started or committed here, and the INSERT
            ' runs inside whatever transaction the caller holds.
            If PI_CanCommit = True Then
                '更新処理開始
                ComRtn = Database.BeginTrans()
                If ComRtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                bSwTrn = True
            End If

            sSql.Length = 0

            '直送先マスタへの追加
            sSql.AppendLine("INSERT INTO M34_CHOKUSOSAKI (")
            sSql.AppendLine(" KAISYA_CD, ")
            sSql.AppendLine(" CHOKUSO_CD, ")
            sSql.AppendLine(" CHOKUSO_KM, ")
            sSql.AppendLine(" CHOKUSO_NM1, ")
            sSql.AppendLine(" CHOKUSO_NM2, ")
            sSql.AppendLine(" KEISYO_NM, ")
            sSql.AppendLine(" CHOKUSO_RM, ")
            sSql.AppendLine(" SIRSK_CD, ")
            sSql.AppendLine(" POST_NO, ")
            sSql.AppendLine(" ADR1, ")
            sSql.AppendLine(" ADR2, ")
            sSql.AppendLine(" ADR3, ")
            sSql.AppendLine(" ADR4, ")
            sSql.AppendLine(" TELNO, ")
            sSql.AppendLine(" FAXNO, ")
            sSql.AppendLine(" MAIL, ")
            sSql.AppendLine(" URL, ")
            sSql.AppendLine(" UNSOU_CD, ")
            sSql.AppendLine(" JIGYOU_CD, ")
            sSql.AppendLine(" SIYO_KBN, ")
            sSql.AppendLine(" BIKOU, ")
            sSql.AppendLine(" TRK_YMD, ")
            sSql.AppendLine(" MNT_YMD, ")
            sSql.AppendLine(" INPMAN, ")
            sSql.AppendLine(" CNTER ")
            sSql.AppendLine(") VALUES (")
            sSql.AppendLine("'" & gstrKaiCd & "', ")
            ' Code columns are quoted with EscapeQuote as plain literals. Text columns go through
            ' Com06_ForSql inside N'...' Unicode literals.
            sSql.AppendLine("'" & EscapeQuote(PI_AddStruct.Code) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.KanaName, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.Name1, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.Name2, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.KEISYO_NM, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.ShortName, False) & "', ")
            sSql.AppendLine("'" & EscapeQuote(PI_AddStruct.SIRSK_CD) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.POST_NO, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.Address1, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.Address2, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.Address3, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.Address4, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.TELNO, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.Fax, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.MAIL, False) & "', ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.URL, False) & "', ")
            sSql.AppendLine("'" & EscapeQuote(PI_AddStruct.UNSOU_CD) & "', ")
            sSql.AppendLine("'" & EscapeQuote(PI_AddStruct.BusinessCode) & "', ")
            ' The use category enum is written as its number, not quoted.
            sSql.AppendLine(PI_AddStruct.UseCategory & ", ")
            sSql.AppendLine("N'" & Com06_ForSql(PI_AddStruct.Remarks, False) & "', ")
            ' An empty RegisteredDate is replaced by the time from gcnnMain.GetSvrTime, and
            ' UpdatedDate below follows the same rule.
            If PI_AddStruct.RegisteredDate <> "" Then
                sSql.AppendLine("'" & EscapeQuote(PI_AddStruct.RegisteredDate) & "', ")
            Else
                sSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            If PI_AddStruct.UpdatedDate <> "" Then
                sSql.AppendLine("'" & EscapeQuote(PI_AddStruct.UpdatedDate) & "', ")
            Else
                sSql.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            sSql.AppendLine("'" & EscapeQuote(PI_AddStruct.INPMAN) & "', ")
            ' A new row always starts with CNTER 0, whatever PI_AddStruct.CNTER holds. Each
            ' FncUpdate then adds 1.
            sSql.AppendLine("0 ")
            sSql.AppendLine(") ")
            ComRtn = Database.RunSql(sSql.ToString, 0)
            Select Case ComRtn

                ' A duplicate key is -100, a lock conflict is -115, and any other non-Ok result
                ' leaves -255. Each message carries the destination code.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_AddStruct.Code & "])"
                    Return -100

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_AddStruct.Code & "])"
                    Return -115

                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "直送先マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_AddStruct.Code & "])"
                    Exit Function

            End Select

            ' Commits only the transaction this call opened. Clearing bSwTrn stops the Finally
            ' block from rolling back a committed transaction.
            If PI_CanCommit = True Then
                Database.Commit()
                bSwTrn = False
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString() & vbNewLine &
                        st.GetMethod().Name

        Finally
            ' Rolls back only when the result is nonzero, this call opened the transaction, and it
            ' was not committed. For example, an unexpected RunSql result exits with -255 and
            ' triggers the rollback, while a failed BeginTrans leaves bSwTrn False and nothing to
            ' roll back.
            If FncInsert <> 0 And PI_CanCommit = True And bSwTrn = True Then
                Database.RollBack()
                bSwTrn = False
            End If

        End Try

    End Function
#End Region

#Region "直送先マスタ更新処理"
#Region "直送先マスタデータを１件更新"
    ''' <summary>
    ''' 直送先マスタを更新する
    ''' </summary>
    ''' <param name="PI_UpdStruct">   (INP)更新するデータ</param>
    ''' <param name="PI_CanCommit">       (INP)True=コミットする, False=コミットしない</param>
    ''' <param name="PO_ErrMsg">          (OUT)エラーメッセージ</param>
    ''' <returns>0:正常　0以外:エラー</returns>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypChokuso,
                              ByRef PI_CanCommit As Boolean,
                              ByRef PO_ErrMsg As String) As Integer

        Dim ComRtn As Com01Def.Com01Err
        Dim bSwTrn As Boolean = False
        Dim sSql As New System.Text.StringBuilder
        ' Receives the statement's affected-row count, which must be exactly 1 below.
        Dim mylngRec As Integer
        Dim myLockRtn As Integer


        FncUpdate = -255

        Try

            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                '更新処理開始
                ComRtn = Database.BeginTrans()
                If ComRtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                bSwTrn = True
            End If

            'レコードのロック
            myLockRtn = FncLockMyRec(PI_UpdStruct.Code, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' Locks the row inside the current transaction and compares its CNTER with the value
            ' the caller read earlier. That result is returned unchanged: -100 if changed, -150 if
            ' deleted, or -255 if locked or failed, with PO_ErrMsg already set. If
            ' PI_UpdStruct.CNTER is -1, as after Initialize, only existence is checked.
            If myLockRtn <> 0 Then
                Return myLockRtn
            End If

            '直送先マスタの該当レコード更新
            sSql.Length = 0

            ' KAISYA_CD, CHOKUSO_CD and TRK_YMD are not in the SET list, so the key and the
            ' registration date never change on update.
            sSql.AppendLine("UPDATE M34_CHOKUSOSAKI SET ")

            sSql.AppendLine(" CHOKUSO_KM = N'" & Com06_ForSql(PI_UpdStruct.KanaName, False) & "', ")
            sSql.AppendLine(" CHOKUSO_NM1 = N'" & Com06_ForSql(PI_UpdStruct.Name1, False) & "', ")
            sSql.AppendLine(" CHOKUSO_NM2 = N'" & Com06_ForSql(PI_UpdStruct.Name2, False) & "', ")
            sSql.AppendLine(" KEISYO_NM = N'" & Com06_ForSql(PI_UpdStruct.KEISYO_NM, False) & "', ")
            sSql.AppendLine(" CHOKUSO_RM = N'" & Com06_ForSql(PI_UpdStruct.ShortName, False) & "', ")
            sSql.AppendLine(" SIRSK_CD = '" & EscapeQuote(PI_UpdStruct.SIRSK_CD) & "', ")
            sSql.AppendLine(" POST_NO = N'" & Com06_ForSql(PI_UpdStruct.POST_NO, False) & "', ")
            sSql.AppendLine(" ADR1 = N'" & Com06_ForSql(PI_UpdStruct.Address1, False) & "', ")
            sSql.AppendLine(" ADR2 = N'" & Com06_ForSql(PI_UpdStruct.Address2, False) & "', ")
            sSql.AppendLine(" ADR3 = N'" & Com06_ForSql(PI_UpdStruct.Address3, False) & "', ")
            sSql.AppendLine(" ADR4 = N'" & Com06_ForSql(PI_UpdStruct.Address4, False) & "', ")
            sSql.AppendLine(" TELNO = N'" & Com06_ForSql(PI_UpdStruct.TELNO, False) & "', ")
            sSql.AppendLine(" FAXNO = N'" & Com06_ForSql(PI_UpdStruct.Fax, False) & "', ")
            sSql.AppendLine(" MAIL = N'" & Com06_ForSql(PI_UpdStruct.MAIL, False) & "', ")
            sSql.AppendLine(" URL = N'" & Com06_ForSql(PI_UpdStruct.URL, False) & "', ")
            sSql.AppendLine(" UNSOU_CD = '" & Com06_ForSql(PI_UpdStruct.UNSOU_CD, False) & "', ")
            sSql.AppendLine(" BIKOU = N'" & Com06_ForSql(PI_UpdStruct.Remarks, False) & "', ")
            sSql.AppendLine(" JIGYOU_CD = '" & EscapeQuote(PI_UpdStruct.BusinessCode) & "', ")
            sSql.AppendLine(" SIYO_KBN = " & PI_UpdStruct.UseCategory & ", ")
            If PI_UpdStruct.UpdatedDate <> "" Then
                sSql.AppendLine(" MNT_YMD = '" & EscapeQuote(PI_UpdStruct.UpdatedDate) & "', ")
            Else
                ' An empty UpdatedDate is replaced by the time from gcnnMain.GetSvrTime.
                sSql.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',")
            End If
            sSql.AppendLine(" INPMAN = '" & EscapeQuote(PI_UpdStruct.INPMAN) & "', ")
            ' CNTER is the row's version number. For example, a screen that read 3 writes 4 here,
            ' and another screen still holding 3 then gets -100 from FncLockMyRec.
            sSql.AppendLine(" CNTER = (CNTER + 1) ")
            sSql.AppendLine("WHERE ")
            sSql.AppendLine(" CHOKUSO_CD = '" & EscapeQuote(PI_UpdStruct.Code) & "' AND ")
            sSql.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ComRtn = Database.RunSql(sSql.ToString, mylngRec)
            Select Case ComRtn
                ' A lock conflict returns -115. Any other non-Ok result exits with -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_UpdStruct.Code & "])"
                    Return -115

                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "直送先マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_UpdStruct.Code & "])"
                    Exit Function

            End Select

            ' Anything but exactly one affected row is treated as failure with -255, so a zero-row
            ' update is rolled back when this call owns the transaction.
            If mylngRec <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_UpdStruct.Code & "])"
                Exit Function
            End If


            ' Commits only the transaction opened here. Clearing bSwTrn stops the Finally block
            ' from rolling it back.
            If PI_CanCommit = True Then
                Database.Commit()
                bSwTrn = False
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                              st.GetMethod().ReflectedType.ToString() & vbNewLine &
                              st.GetMethod().Name

        Finally
            ' Same rollback rule as FncInsert: the result must be nonzero, and the transaction
            ' must have been opened by this call and still be open.
            If FncUpdate <> 0 And PI_CanCommit = True And bSwTrn = True Then
                Database.RollBack()
                bSwTrn = False
            End If

        End Try

    End Function
#End Region

#End Region

#Region "直送先マスタ削除処理"
#Region "直送先マスタから該当直送先コードを削除する"
    ''' <summary>
    ''' 直送先マスタから該当直送先コードを削除する
    ''' </summary>
    ''' <param name="PI_Cd">           (INP)削除する直送先コード</param>
    ''' <param name="PI_CanCommit">    (INP)True=関数内でコミットする, False=コミットしない</param>
    ''' <param name="PO_ErrMsg">       (OUT)エラーメッセージ</param>
    ''' <returns>0:正常　0以外:エラー</returns>
    Public Function FncDelete(ByVal PI_Cd As String,
                             ByRef PI_CanCommit As Boolean,
                             ByRef PO_ErrMsg As String) As Integer

        Dim ComRtn As Com01Def.Com01Err
        Dim bSwTrn As Boolean = False
        Dim sSql As String
        Dim lngRtn As Integer

        FncDelete = -255

        Try

            PO_ErrMsg = ""

            '使用チェック
            lngRtn = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' A failed check comes back as -255 and an in-use entry as 15, and both end here
            ' before any transaction is started.
            If lngRtn < 0 Then
                Exit Function
            End If
            If lngRtn = 15 Then
                Return -105
            End If

            ' The usage check above has already passed before any transaction is opened.
            If PI_CanCommit = True Then
                '更新処理開始
                ComRtn = Database.BeginTrans()
                If ComRtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                bSwTrn = True
            End If

            'レコードのロック
            lngRtn = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            ' -1 skips the CNTER comparison, so a delete needs only the row to exist and be
            ' lockable. Lock and existence errors are returned as they come.
            If lngRtn <> 0 Then
                Return lngRtn
            End If

            '削除実行
            sSql = ""
            ' Deletes by code and company. Once the lock step has confirmed the row exists, the
            ' affected-row count is not checked.
            sSql = "DELETE FROM M34_CHOKUSOSAKI "
            sSql = sSql & "WHERE "
            sSql = sSql & " CHOKUSO_CD = '" & EscapeQuote(PI_Cd) & "' AND "
            sSql = sSql & " KAISYA_CD = '" & gstrKaiCd & "' "
            ComRtn = Database.RunSql(sSql, 0)
            ' A lock conflict is -115. Any other non-Ok result exits with -255.
            If ComRtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、削除処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_Cd & "])"
                Return -115

            ElseIf ComRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "直送先マスタの削除に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_Cd & "])"
                Exit Function
            End If

            ' Commits only the transaction opened here.
            If PI_CanCommit = True Then
                Database.Commit()
                bSwTrn = False
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                  st.GetMethod().ReflectedType.ToString() & vbNewLine &
                                  st.GetMethod().Name
        Finally
            ' Rolls back on a nonzero result only when this call opened the transaction and has
            ' not committed it.
            If FncDelete <> 0 And PI_CanCommit = True And bSwTrn = True Then
                Database.RollBack()
                bSwTrn = False
            End If

        End Try

    End Function
#End Region
#End Region

#Region "レコードをロックする"
    ''' <summary>
    ''' レコードをロックする
    ''' </summary>
    ''' <param name="PI_Cd">             (INP)対象とするレコードのコード</param>
    ''' <param name="PO_ErrMsg">         (OUT)エラーメッセージ</param>
    ''' <param name="PI_OldCnter">       (INP)省略可能・比較するCNTER(省略時はチェックなし)     </param>
    ''' <returns>0：正常, 0以外：エラー(-100:他端末で更新された, -150:他端末で削除された, -255:ロックエラー・その他エラー) </returns>
    Public Function FncLockMyRec(ByVal PI_Cd As String,
                                 ByRef PO_ErrMsg As String,
                                Optional PI_OldCnter As Integer = -1) As Integer


        Dim ComRtn As Com01Def.Com01Err
        Dim wSql As String
        Dim wDs As DataSet = Nothing

        ' LockErr and the catch-all failure exit with this -255, which is why the documented -255
        ' covers both.
        FncLockMyRec = -255

        Try

            PO_ErrMsg = ""

            '取得SQL作成
            wSql = ""
            ' UPDLOCK keeps the row locked until the enclosing transaction ends. Callers must
            ' therefore already be in a transaction, as FncUpdate and FncDelete are, for the lock
            ' to last until their UPDATE or DELETE.
            wSql = "SELECT CNTER FROM M34_CHOKUSOSAKI WITH (UPDLOCK) "
            wSql = wSql & "WHERE "
            wSql = wSql & " CHOKUSO_CD = '" & EscapeQuote(PI_Cd) & "' AND "
            wSql = wSql & " KAISYA_CD = '" & gstrKaiCd & "' "
            wDs = New DataSet

            '読み込み実行
            ComRtn = Database.ExecuteAdapter(wSql, wDs, "")
            ' Ok means the row was found and locked. Inv means no row, reported as -150.
            Select Case ComRtn
                Case Com01Def.Com01Err.Ok
                    'ロック成功
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_Cd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Inv
                    'データなし
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_Cd & "])"
                    Return -150
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_Cd & "])"
                    Exit Function
            End Select

            ' -1 is the sentinel for skipping the version check, which FncDelete always passes.
            If PI_OldCnter <> -1 Then

                ' The stored CNTER must equal the caller's value. For example, a stored 5 against
                ' a passed 4 means someone updated the row in between, and the result is -100.
                If CInt(wDs.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    PO_ErrMsg = PO_ErrMsg & "(直送先マスタ　直送先コード[" & PI_Cd & "])"
                    Return -100
                End If
            End If

            'データセットの解放
            wDs.Dispose()
            ' Clearing the reference stops the Finally block from disposing the DataSet a second
            ' time.
            wDs = Nothing

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        st.GetMethod().ReflectedType.ToString() & vbNewLine &
                        st.GetMethod().Name

        Finally
            Try
                ' Disposes the DataSet left behind by an early exit or an exception. Errors from
                ' Dispose are swallowed.
                If wDs IsNot Nothing Then
                    wDs.Dispose()
                End If
            Catch agex As Exception

            End Try

        End Try

    End Function

#End Region

#Region "直送先マスタ使用チェック処理"
#Region "直送先マスタ削除時　使用チェック"
    ''' <summary>
    ''' 直送先マスタ削除時使用チェック
    ''' </summary>
    ''' <param name="PI_DelCd">         (INP)削除する直送先コード</param>
    ''' <param name="PO_ErrMsg">        (OUT)エラーメッセージ</param>
    ''' <returns>0:使用されていない　0以外:使用されているまたはエラー</returns>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String,
                                ByRef PO_ErrMsg As String) As Integer

        Dim ComRtn As Com01Def.Com01Err
        Dim sSql As String
        Dim ds As DataSet = Nothing
        Dim wCheckItem As typDelCheck
        Dim CheckList As New List(Of typDelCheck)

        ' Stays -255 on a query failure or an exception. FncDelete treats both like any other
        ' negative result.
        FncDeleteCheck = -255

        Try

            PO_ErrMsg = ""

            '使用チェックテーブルの設定
            wCheckItem = New typDelCheck
            ' Each entry names a table, a label for the message, and the column holding the
            ' destination code. Adding a table means adding another SetValue and Add pair, and
            ' that table must also have a KAISYA_CD column, because the query filters on it.
            wCheckItem.SetValue("D21_HTU_HD", "発注データ", "CHOKUSO_CD")
            CheckList.Add(wCheckItem)

            wCheckItem = New typDelCheck
            wCheckItem.SetValue("D31_SIR_HD", "仕入データ", "CHOKUSO_CD")
            CheckList.Add(wCheckItem)


            ' Tables are checked in list order, and the first table that uses the code ends the
            ' loop.
            For i As Integer = 0 To CheckList.Count - 1
                'SQL作成
                sSql = ""
                ' The table and column names come from the fixed list above. Only the code value
                ' is escaped.
                sSql = "SELECT " & CheckList(i).ColNm & " FROM " & CheckList(i).TableName & " WHERE "
                sSql = sSql & CheckList(i).ColNm & " = '" & EscapeQuote(PI_DelCd) & "' "
                sSql = sSql & " AND KAISYA_CD = '" & gstrKaiCd & "' "

                ds = New DataSet
                '読み込み実行
                ComRtn = Database.ExecuteAdapter(sSql, ds, "")

                '該当データあり
                If ComRtn = Com01Def.Com01Err.Ok Then
                    ' Ok means at least one row references the code. The result is 15, and the
                    ' message names that table's label.
                    PO_ErrMsg = "この直送先は使用されているため削除できません(" & CheckList(i).TableLabel & "　直送先コード[" & PI_DelCd & "])"
                    FncDeleteCheck = 15
                    Exit Function

                    '該当データなし
                ElseIf ComRtn = Com01Def.Com01Err.Inv Then

                Else
                    ' Any result other than Ok or Inv is a failed check and exits with -255.
                    PO_ErrMsg = "使用チェックに失敗しました(" & CheckList(i).TableLabel & "　直送先コード[" & PI_DelCd & "])"
                    Exit Function
                End If

                ds.Dispose()
            Next

            ' 0 means no listed table references the code, so the delete may proceed.
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                                  st.GetMethod().ReflectedType.ToString() & vbNewLine &
                                  st.GetMethod().Name
        End Try

    End Function
#End Region

#End Region

#Region "直送先マスタ　Struct定義"
    ''' <summary>
    ''' Holds one destination row. SIRSK_RM, UNSOU_NM, BusinessShortName and TAN_NM come only from
    ''' the joined masters on read, and FncInsert and FncUpdate never write them.
    ''' </summary>
    Public Structure gtypChokuso
        Public Code As String            '直送先コード
        Public Name1 As String           '直送先名１
        Public Name2 As String           '直送先名２
        Public KEISYO_NM As String
        Public ShortName As String            '略名
        Public KanaName As String              'カナ名
        Public SIRSK_CD As String        '仕入先コード
        Public SIRSK_RM As String        '仕入先略名
        Public POST_NO As String         '郵便番号
        Public Address1 As String            '住所1
        Public Address2 As String            '住所2
        Public Address3 As String            '住所3
        Public Address4 As String            '住所4
        Public TELNO As String           '電話番号
        Public Fax As String           'FAX番号
        Public MAIL As String            'Mail
        Public URL As String             'Url
        Public UNSOU_CD As String        '運送業者コード
        Public UNSOU_NM As String        '運送業者　名称
        Public BusinessCode As String       '事業所コード
        Public BusinessShortName As String       '事業所　略名
        Public Remarks As String           '備考
        ''' <summary>
        ''' This uses the enum without an All value. The search structure uses a different enum that
        ''' includes All.
        ''' </summary>
        Public UseCategory As FKDef.genmSiyoKbn        '使用区分
        Public RegisteredDate As String         '登録日
        Public UpdatedDate As String         '最終更新日
        Public INPMAN As String          '変更者
        ''' <summary>
        ''' The version number read from the table. The value -1 (from Initialize) makes FncUpdate
        ''' skip the version check.
        ''' </summary>
        Public CNTER As Integer          'CNTER
        Public TAN_NM As String          '最終更新担当者

        Public KousinSiji As MstDef.defKousin   '更新の取り扱い(省略可能)

        '''   <summary>
        '''   構造体の全項目を初期化する
        '''   </summary>
        Public Sub Initialize()

            Code = ""
            Name1 = ""
            Name2 = ""
            KEISYO_NM = ""
            ShortName = ""
            KanaName = ""
            SIRSK_CD = ""
            SIRSK_RM = ""
            POST_NO = ""
            Address1 = ""
            Address2 = ""
            Address3 = ""
            Address4 = ""
            TELNO = ""
            Fax = ""
            MAIL = ""
            URL = ""
            UNSOU_CD = ""
            UNSOU_NM = ""
            BusinessCode = ""
            BusinessShortName = ""
            ' A new entry defaults to the SiyoOn use category, not to all.
            UseCategory = FKDef.genmSiyoKbn.SiyoOn
            RegisteredDate = ""
            UpdatedDate = ""
            INPMAN = ""
            ' -1 marks a CNTER that was never read, and FncLockMyRec treats it as "do not
            ' compare".
            CNTER = -1
            TAN_NM = ""
            KousinSiji = MstDef.defKousin.Skip
        End Sub

    End Structure

#End Region
#Region " 検索条件格納構造体 "
    ''' <summary>
    ''' Conditions for FncMakeSqlRead. An empty string or the sentinel value (All, Cnter -1) leaves
    ''' a condition out of the WHERE clause.
    ''' </summary>
    Public Structure gtypSearch
        Public CodeFrom As String
        Public CodeTo As String
        Public Cd_Not As String
        Public Cd_Like As String
        Public Nm_Like As String
        Public Km_Like As String
        Public Rm_Like As String
        Public SirskCd As String
        Public PostNo As String
        Public Adr_Like As String
        Public Phone As String
        Public Fax As String
        Public Mail As String
        Public Url As String
        Public BusinessCode As String
        Public UnsouCd As String
        ''' <summary>
        ''' All leaves the use category unfiltered. Any other value becomes an SIYO_KBN equality
        ''' test.
        ''' </summary>
        Public UseCategory As MstDef.defFindSiyoKbn
        Public TrkDate1 As String
        Public TrkDate2 As String
        Public MntDate1 As String
        Public MntDate2 As String
        Public Inpman As String
        ''' <summary>
        ''' -1 means no CNTER filter. Any other value becomes an exact match.
        ''' </summary>
        Public Cnter As Integer
        ''' <summary>
        ''' 1 sorts by code descending. Every other value sorts ascending.
        ''' </summary>
        Public Junjo As Integer

        '''   <summary>
        '''   構造体の全項目を初期化する
        '''   </summary>
        Public Sub Initialize()

            CodeFrom = ""
            CodeTo = ""
            Cd_Not = ""
            Cd_Like = ""
            Nm_Like = ""
            Km_Like = ""
            Rm_Like = ""
            SirskCd = ""
            PostNo = ""
            Adr_Like = ""
            Phone = ""
            Fax = ""
            Mail = ""
            Url = ""
            BusinessCode = ""
            UnsouCd = ""
            UseCategory = MstDef.defFindSiyoKbn.All
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            ' Returns every condition to its "no filter" value, so a read returns all of the
            ' company's rows in ascending code order.
            Cnter = -1
            Junjo = 0

        End Sub
    End Structure

#End Region

#Region "マスタ削除時使用チェック用構造体"
    ''' <summary>
    ''' One usage-check target for FncDeleteCheck: the table to search, the label shown in the
    ''' in-use message, and the column compared with the destination code.
    ''' </summary>
    Private Structure typDelCheck

        Public TableName As String
        Public TableLabel As String

        Public ColNm As String

        ''' <summary>
        ''' 値のセット（本構造体以外に値をセットしないこと）
        ''' </summary>
        Public Sub SetValue(ByVal PI_tblNm As String, ByVal PI_JpnNm As String, ByVal PI_ColNm As String)
            ' All three fields are set together, so an entry always carries a complete table,
            ' label and column.
            TableName = PI_tblNm
            TableLabel = PI_JpnNm
            ColNm = PI_ColNm
        End Sub

    End Structure
#End Region

End Class
