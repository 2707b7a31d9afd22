' Reads and maintains the staff table M29_TANTO for the company code in gstrKaiCd, sending every
' query, write and transaction call through the Com01 instance given to the constructor. Search
' criteria live in the public m_Joken field, which FncMakeSqlRead turns into one SELECT joined to
' the department and site tables. Both GetTanto overloads and GetOneTanto run that SELECT, and
' SetToStruct copies result rows into gtypTanto values. FncUpdate and FncDelete first lock the row
' through FncLockMyRec, which can compare a CNTER value read earlier to detect a change by another
' process. FncDelete also calls FncDeleteCheck before its transaction and FncDeleteOtherMst after
' removing the row. The Integer-returning methods start their result at -255, so any early Exit
' Try without an explicit code reports -255.
Option Explicit On
Public Class CLS_M29_Tanto
    Private Const C_CLASS_NAME As String = "CLS_M29_Tanto"

    ''' <summary>
    ''' Set by the constructor, which rejects Nothing; every read, write, BeginTrans, Commit and
    ''' RollBack in this class goes through this one object.
    ''' </summary>
    Public Database As Com01

    ''' <summary>
    ''' One staff row as filled by SetToStruct and written by FncInsert and FncUpdate; BUKA_RM,
    ''' BusinessCode and BusinessRemark come from the joined department and site tables and are
    ''' never written back.
    ''' </summary>
    Public Structure gtypTanto
        Dim Code As String          '担当者CD
        Dim Name As String          '担当者名称
        Dim Remark As String        '担当者略称
        Dim ALPHA_NM As String      '頭文字
        Dim GAZO_FILE_NM As String  '画像ファイル名
        Dim BUKA_CD As String       '部課CD 
        Dim BUKA_RM As String       '部課略称
        Dim BusinessCode As String  '拠点CD
        Dim BusinessRemark As String '拠点略称
        Dim PASS As String          'パスワード
        Dim MAIL As String          'メールアドレス
        Dim MAIL_ACCOUNT As String  'メールアカウント
        Dim MAIL_PASS As String     'メールパスワード
        Dim UseFlag As Integer      '使用区分
        Dim RegisteredDate As String '登録年月日
        Dim UpdatedDate As String   '最終更新年月日
        Dim INPMAN As String        '入力担当者
        ''' <summary>
        ''' Change counter read with the row; FncUpdate passes it to FncLockMyRec and the UPDATE
        ''' raises it by one, while the Initialize default of -1 makes FncLockMyRec skip the
        ''' comparison.
        ''' </summary>
        Dim CNTER As Integer        'カウンター

        Dim KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' Resets every field before SetToStruct fills it; UseFlag starts at 1, the value the read
        ''' SQL labels as in use, and CNTER at -1 so a fresh value carries no counter to check.
        ''' </summary>
        Public Sub Initialize()
            Code = ""
            Name = ""
            Remark = ""
            ALPHA_NM = ""
            GAZO_FILE_NM = ""
            BUKA_CD = ""
            BUKA_RM = ""
            BusinessCode = ""
            BusinessRemark = ""
            PASS = ""
            MAIL = ""
            MAIL_ACCOUNT = ""
            MAIL_PASS = ""
            UseFlag = 1
            RegisteredDate = ""
            UpdatedDate = ""
            INPMAN = ""
            CNTER = -1

            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure
    ''' <summary>担当者マスターの検索条件用構造体</summary>
    Public Structure gtypSearch
        ''' <summary>
        ''' Empty strings mean no condition: FncMakeSqlRead adds a clause only for non-empty
        ''' strings, for UseFilter other than All and for Cnter other than -1. CodeFrom and CodeTo
        ''' are inclusive bounds, so setting both to one code, as GetOneTanto does, selects that
        ''' code alone.
        ''' </summary>
        Dim CodeFrom As String                  '検索コード(開始)
        Dim CodeTo As String                    '検索コード(終了)
        Dim Cd_Not As String                    '除外コード
        Dim Nm_Like As String                   '名称の部分一致検索条件
        Dim Rm_Like As String                   '略称の部分一致検索条件
        Dim BukaCd As String                    '検索時 部課コード
        Dim BusinessCodeFilter As String        '検索時 拠点コード
        Dim UseFilter As MstDef.defFindSiyoKbn    '使用区分による検索条件
        ''' <summary>
        ''' TrkDate1 and MntDate1 are inclusive lower bounds and TrkDate2 and MntDate2 inclusive
        ''' upper bounds, each compared with its date column as a quoted text literal.
        ''' </summary>
        Dim TrkDate1 As String                  '登録年月日
        Dim TrkDate2 As String                  '登録年月日
        Dim MntDate1 As String                  '最終更新年月日
        Dim MntDate2 As String                  '最終更新年月日
        Dim Inpman As String                    '入力担当者
        Dim Cnter As Integer                    'カウンター(読み込み時の)
        ''' <summary>
        ''' Sort order for FncMakeSqlRead: 0 sorts by TAN_CD ascending, 1 by TAN_CD descending, 2 by
        ''' site, department, then TAN_CD; any other value adds no ORDER BY, leaving row order to
        ''' the database.
        ''' </summary>
        Dim Junjo As Integer                   'M29_TANTEに関しては少し準定義を増やしています

        ''' <summary>
        ''' Restores the no-filter state; GetOneTanto calls this too, so criteria a caller set
        ''' earlier are gone after that call.
        ''' </summary>
        Public Sub Initialize()
            CodeFrom = ""
            CodeTo = ""
            Cd_Not = ""
            Nm_Like = ""
            Rm_Like = ""
            BukaCd = ""
            BusinessCodeFilter = ""
            UseFilter = MstDef.defFindSiyoKbn.All
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            Cnter = -1
            Junjo = 0
        End Sub
    End Structure
    ''' <summary>
    ''' State shared between callers and FncMakeSqlRead: set its fields before calling GetTanto, as
    ''' both overloads read the current values. GetOneTanto overwrites it with a single-code search
    ''' that stays in place for the next GetTanto call.
    ''' </summary>
    Public m_Joken As gtypSearch

    ''' <summary>
    ''' Throws at once on a missing connection object rather than failing later on the first query,
    ''' then clears the search criteria so Cnter is -1 and UseFilter is All.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M29_Tanto初期化エラー  PI_Com01がNothingです")
        End If

        Database = PI_Com01
        m_Joken.Initialize()
    End Sub
    ''' <summary>該当マスタの内容をリストに取得する(構造体配列利用)</summary>
    Public Function GetTanto(ByRef PO_DataList As List(Of gtypTanto), ByRef PO_ErrMsg As String) As Integer

        ' Fills PO_DataList with one gtypTanto per row of the m_Joken search. Returns 0 when rows
        ' were copied, 15 when the query found none (the list is then left empty), and -255 with
        ' PO_ErrMsg set on a Nothing list, a failed query or an exception.
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As String
        Dim dtsData As DataSet = Nothing
        Dim ii As Integer
        Dim WkStruct As gtypTanto

        ' One working value is reused for every row; because gtypTanto is a Structure, List.Add
        ' stores a copy, so filling it for the next row does not alter entries already added.
        WkStruct = New gtypTanto()

        GetTanto = -255

        Try
            PO_ErrMsg = ""
            'A-0.構造体配列が初期化されていなければエラー
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "担当者データを設定するリストがNothingです"
                Exit Try
            End If
            'B-1.すでに構造体配列にデータがあればクリアする
            PO_DataList.Clear()

            'B-2.SQL文の作成
            strSQL = ""
            strSQL = FncMakeSqlRead()
            'B-3.SQL発行
            dtsData = New DataSet()
            ' A negative result is treated as failure; Inv, tested only after that check, is taken
            ' to mean the query returned no rows.
            Com01Err = Database.ExecuteAdapter(strSQL, dtsData, "")
            If Com01Err < 0 Then
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            End If
            ''検索結果０件
            If Com01Err = Com01Def.Com01Err.Inv Then
                ' 15 marks an empty result rather than a failure, and PO_ErrMsg stays empty, which
                ' lets callers tell the two apart.
                GetTanto = 15
                dtsData.Dispose()
                dtsData = Nothing
                Exit Try
            End If

            'C. データセットの内容を構造体配列に設定する
            For ii = 0 To dtsData.Tables(0).Rows.Count - 1
                ' SetToStruct initialises WkStruct before filling it, so no field carries over
                ' from the previous row.
                SetToStruct(dtsData.Tables(0).Rows(ii), WkStruct)
                PO_DataList.Add(WkStruct)
            Next ii

            'D. データセットを破棄する
            dtsData.Dispose()
            dtsData = Nothing
            'E. 処理結果を返す
            GetTanto = 0

        Catch ex As Exception
            ' The message joins the exception text with the declaring type and name of this
            ' method, taken from the current stack frame; the result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & sf.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) _
                        & sf.GetMethod().Name

        Finally
            '例外の発生に拘わらず必ず処理される
            Try
                ' Disposes the DataSet on every exit, including early Exit Try and exceptions; the
                ' normal paths set dtsData to Nothing after disposing so the dispose is not
                ' repeated here.
                If dtsData IsNot Nothing Then
                    dtsData.Dispose()
                End If
            Catch ex As Exception
                '例外は無視する
            End Try
        End Try

    End Function

    ''' <summary>データセットの内容を構造体に格納する</summary>
    ''' <param name="PI_DataRow"></param>
    ''' <param name="PO_Struct"></param>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow _
                          , ByRef PO_Struct As gtypTanto)

        ' Columns are read by name: the TN.* columns of M29_TANTO plus the aliases BUKA_RM,
        ' JIGYOU_CD and JIGYOU_RM added by FncMakeSqlRead, so the row has to come from that
        ' SELECT, and a row lacking any of those columns throws.
        PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.Code = .Item("TAN_CD") 'メンバーは.Item（ユーザー定義型のメンバー名）けど、データセットの中身はItem(" (DBのデータベースの名称）")
            PO_Struct.Name = .Item("TAN_NM")
            PO_Struct.Remark = .Item("TAN_RM")
            PO_Struct.ALPHA_NM = .Item("ALPHA_NM")
            PO_Struct.GAZO_FILE_NM = .Item("GAZO_FILE_NM")
            PO_Struct.BUKA_CD = .Item("BUKA_CD")
            PO_Struct.BUKA_RM = .Item("BUKA_RM")  'select文で追加された情報も.Item("ハイフンを省いたスレッド名")で取ってこれる
            PO_Struct.BusinessCode = .Item("JIGYOU_CD")
            PO_Struct.BusinessRemark = .Item("JIGYOU_RM")
            PO_Struct.PASS = .Item("PASS")
            ' The three mail fields are trimmed of surrounding spaces; the other text columns are
            ' copied as stored.
            PO_Struct.MAIL = CStr(.Item("MAIL")).Trim
            PO_Struct.MAIL_ACCOUNT = CStr(.Item("MAIL_ACCOUNT")).Trim
            PO_Struct.MAIL_PASS = CStr(.Item("MAIL_PASS")).Trim
            PO_Struct.UseFlag = .Item("SIYO_KBN")
            ' Dates are formatted with the invariant culture as yyyy/MM/dd HH:mm:ss, so the text
            ' does not depend on regional settings; FncInsert and FncUpdate write such strings
            ' back as quoted literals.
            PO_Struct.RegisteredDate = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.UpdatedDate = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.CNTER = .Item("CNTER")
        End With
    End Sub
    ''' <summary>該当マスタの内容をデータセットに取得する</summary>
    Public Function GetTanto(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Loads the same m_Joken search straight into the caller's PO_Ds under the table name
        ' PI_TableNm, for callers that want a DataSet instead of a list. PO_ErrMsg is written only
        ' on failure. Returns 0, 15 for no rows, or -255.
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As String

        GetTanto = -255

        Try
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "担当者データを設定するDataSetがNothingです"
                Exit Try
            End If

            'B-1.SQL文の作成
            strSQL = ""
            strSQL = FncMakeSqlRead()
            'B-2.SQL発行
            Com01Err = Database.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If Com01Err < 0 Then
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            End If
            ''検索結果０件
            If Com01Err = Com01Def.Com01Err.Inv Then
                GetTanto = 15
                Exit Try
            End If

            'C. 処理結果を返す
            GetTanto = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & sf.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) _
                        & sf.GetMethod().Name
        Finally
            '例外の発生に拘わらず必ず処理される

        End Try
    End Function

    ''' <summary>Read用のSQL文を作成する</summary>
    Private Function FncMakeSqlRead() As String

        ' Builds the read SELECT from m_Joken. The LEFT JOINs keep staff whose department or site
        ' row is missing, with IsNull turning the absent names and codes into empty strings, and
        ' SIYO_KBN_NM labels SIYO_KBN 1 as in use and any other value as not in use.
        FncMakeSqlRead = ""

        FncMakeSqlRead = ""
        ' DISTINCT collapses identical rows that the joins would otherwise repeat if more than one
        ' department or site row matched.
        FncMakeSqlRead = "SELECT DISTINCT "
        FncMakeSqlRead += " TN.*, "
        FncMakeSqlRead += " IsNull(BK.BUKA_RM, '') AS BUKA_RM, "
        FncMakeSqlRead += " IsNull(BK.JIGYOU_CD, '') AS JIGYOU_CD, "
        FncMakeSqlRead += " IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
        FncMakeSqlRead += " CASE TN.SIYO_KBN WHEN 1 THEN '使用する' ELSE '使用しない' END AS SIYO_KBN_NM "
        FncMakeSqlRead += "FROM "
        FncMakeSqlRead += " M29_TANTO AS TN "
        FncMakeSqlRead += "LEFT JOIN M28_BUKA AS BK ON "
        ' Matching on KAISYA_CD as well as the code keeps another company's department with the
        ' same code from being joined.
        FncMakeSqlRead += " BK.BUKA_CD = TN.BUKA_CD AND "
        FncMakeSqlRead += " BK.KAISYA_CD = TN.KAISYA_CD "
        FncMakeSqlRead += "LEFT JOIN M20_JIGYOUSYO AS JG ON "
        FncMakeSqlRead += " JG.JIGYOU_CD = BK.JIGYOU_CD AND "
        FncMakeSqlRead += " JG.KAISYA_CD = BK.KAISYA_CD "

        'A-2. 検索条件の作成

        With Me.m_Joken
            ' WHERE is always written because the company test always closes it: every optional
            ' clause ends in AND and relies on that final KAISYA_CD condition, so it must stay
            ' last. Example: CodeFrom A001 and CodeTo A009 give WHERE TN.TAN_CD >= 'A001' AND
            ' TN.TAN_CD <= 'A009' AND TN.KAISYA_CD = followed by the company code.
            FncMakeSqlRead += " WHERE "
            If .CodeFrom <> "" Then
                ' Single quotes are doubled so a code containing ' stays inside its literal.
                FncMakeSqlRead += " TN.TAN_CD >= '" & Replace(.CodeFrom, "'", "''") & "' AND "
            End If
            If .CodeTo <> "" Then
                FncMakeSqlRead += " TN.TAN_CD <= '" & Replace(.CodeTo, "'", "''") & "' AND "
            End If
            If .Cd_Not <> "" Then
                FncMakeSqlRead += " TN.TAN_CD <> '" & Replace(.Cd_Not, "'", "''") & "' AND "
            End If
            If .Nm_Like <> "" Then
                ' Name and short-name filters are partial matches wrapped in %, with the value
                ' passed through Com06.Com06_ForSql rather than Replace.
                FncMakeSqlRead += " TN.TAN_NM LIKE '%" & Com06.Com06_ForSql(.Nm_Like, False) & "%' AND "
            End If
            If .Rm_Like <> "" Then
                FncMakeSqlRead += " TN.TAN_RM LIKE '%" & Com06.Com06_ForSql(.Rm_Like, False) & "%' AND "
            End If
            If .BukaCd <> "" Then
                FncMakeSqlRead += " TN.BUKA_CD = '" & Replace(.BukaCd, "'", "''") & "' AND "
            End If
            If .BusinessCodeFilter <> "" Then
                ' Filters on the joined department's site code, so staff with no matching
                ' department row, whose BK.JIGYOU_CD is NULL, are excluded whenever this filter is
                ' set.
                FncMakeSqlRead += " BK.JIGYOU_CD = '" & Replace(.BusinessCodeFilter, "'", "''") & "' AND "
            End If
            If .UseFilter <> MstDef.defFindSiyoKbn.All Then
                ' The enum value is compared with SIYO_KBN; All adds no clause, so every use state
                ' is returned.
                FncMakeSqlRead += " TN.SIYO_KBN = '" & .UseFilter & "' AND "
            End If
            If .TrkDate1 <> "" Then
                FncMakeSqlRead += " TN.TRK_YMD >= '" & Replace(.TrkDate1, "'", "''") & "' AND "
            End If
            If .TrkDate2 <> "" Then
                FncMakeSqlRead += " TN.TRK_YMD <= '" & Replace(.TrkDate2, "'", "''") & "' AND "
            End If
            If .MntDate1 <> "" Then
                FncMakeSqlRead += " TN.MNT_YMD >= '" & Replace(.MntDate1, "'", "''") & "' AND "
            End If
            If .MntDate2 <> "" Then
                FncMakeSqlRead += " TN.MNT_YMD <= '" & Replace(.MntDate2, "'", "''") & "' AND "
            End If
            If .Inpman <> "" Then
                FncMakeSqlRead += " TN.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND "
            End If
            If .Cnter <> -1 Then
                ' Cnter is numeric and written without quotes; -1 means no counter filter.
                FncMakeSqlRead += " TN.CNTER = " & CStr(.Cnter) & " AND "
            End If

            FncMakeSqlRead += " TN.KAISYA_CD = '" & gstrKaiCd & "' "

            Select Case .Junjo '''この辺りで並び順を決めています
                Case 0   '担当者CD順
                    FncMakeSqlRead += "ORDER BY TN.TAN_CD ASC "
                Case 1   '担当者CD逆順
                    FncMakeSqlRead += "ORDER BY TN.TAN_CD DESC "
                Case 2   '拠点・部課・担当者CD順
                    ' Sorting on the raw BK.JIGYOU_CD column, not the IsNull alias, places staff
                    ' without a department row first, since SQL Server orders NULL lowest.
                    FncMakeSqlRead += "ORDER BY BK.JIGYOU_CD ASC, TN.BUKA_CD ASC, TN.TAN_CD ASC "
            End Select

        End With
    End Function


    ''' <summary>
    ''' 主キーとなる数値をもとにデータセットにデータを取得する。
    ''' </summary>
    ''' <param name="PI_Cd">IN 主キーとなる値(担当者CD)</param>
    ''' <param name="PO_Data">OUT 結果が格納されるデータセット</param>
    ''' <param name="PO_ErrMsg">OUT エラーメッセージ</param>
    ''' <param name="PI_SiyoKbn">IN 使用区分による検索条件 省略時はOn</param>
    ''' <returns>0:成功，0以外：失敗</returns>
    Public Function GetOneTanto(PI_Cd As String _
                              , ByRef PO_Data As gtypTanto _
                              , ByRef PO_ErrMsg As String _
                              , Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) As Integer

        ' Reads one staff row by code into PO_Data. It rebuilds m_Joken as a search with CodeFrom
        ' and CodeTo both set to PI_Cd under the given use filter and reuses FncMakeSqlRead, so
        ' with the default SiyoOn filter a row whose SIYO_KBN differs comes back as 15, as if
        ' absent; pass All to read it regardless. Returns 0, 15 with PO_Data left initialised, or
        ' -255.
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As String
        Dim dtsData As DataSet = Nothing

        GetOneTanto = -255

        Try
            PO_ErrMsg = ""
            ' PO_Data is initialised first so a not-found or failed call hands back defaults
            ' rather than stale values.
            PO_Data.Initialize()
            m_Joken.Initialize()
            'A-1.主キーとなる値を，検索条件構造体にセットする
            m_Joken.CodeFrom = PI_Cd
            m_Joken.CodeTo = PI_Cd
            m_Joken.UseFilter = PI_SiyoKbn
            'B-2.SQL文の作成
            strSQL = ""
            strSQL = FncMakeSqlRead()
            'B-3.SQL発行
            dtsData = New DataSet()
            Com01Err = Database.ExecuteAdapter(strSQL, dtsData, "")

            If Com01Err < 0 Then
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ''検索結果０件
            If Com01Err = Com01Def.Com01Err.Inv Then
                GetOneTanto = 15
                dtsData.Dispose()
                dtsData = Nothing
                Exit Try
            End If

            '担当者データセットのデータを，構造体に格納する
            SetToStruct(dtsData.Tables(0).Rows(0), PO_Data)
            dtsData.Dispose()
            dtsData = Nothing

            'C. 処理結果を返す
            GetOneTanto = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & sf.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) _
                        & sf.GetMethod().Name

        Finally
            '例外の発生に拘わらず必ず処理される
            Try
                If dtsData IsNot Nothing Then
                    dtsData.Dispose()
                End If
            Catch ex As Exception
                '例外は無視する
            End Try
        End Try
    End Function

    ''' <summary>担当者マスターテーブルへの追加処理</summary>
    Public Function FncInsert(ByRef PI_AddStruct As gtypTanto _
                            , ByRef PI_CanCommit As Boolean _
                            , ByRef PO_ErrMsg As String) As Integer

        ' Inserts one staff row for gstrKaiCd. With PI_CanCommit True it opens, commits or rolls
        ' back its own transaction; with False it only runs the INSERT and leaves transaction
        ' control to the caller. Returns 0, -100 on a duplicate key, -115 on a lock conflict, or
        ' -255 otherwise.
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As String

        ' True only between a successful BeginTrans here and the Commit, so the Finally rolls back
        ' only a transaction that this call opened and still holds.
        Dim bolTrnStartFlag As Boolean = False

        FncInsert = -255

        Try
            PO_ErrMsg = ""
            'B-1.コミットの設定がTrueであればトランザクション開始
            If PI_CanCommit = True Then
                Com01Err = Database.BeginTrans()
                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolTrnStartFlag = True
            End If

            'B-2 SQL文の作成
            strSQL = ""

            strSQL = "INSERT INTO M29_TANTO ("
            strSQL += " KAISYA_CD, "
            strSQL += " TAN_CD, "
            strSQL += " TAN_NM, "
            strSQL += " TAN_RM, "
            strSQL += " ALPHA_NM, "
            strSQL += " GAZO_FILE_NM, "
            strSQL += " BUKA_CD, "
            strSQL += " PASS, "
            strSQL += " MAIL, "
            strSQL += " MAIL_ACCOUNT, "
            strSQL += " MAIL_PASS, "
            strSQL += " SIYO_KBN, "
            strSQL += " TRK_YMD, "
            strSQL += " MNT_YMD, "
            strSQL += " INPMAN, "
            strSQL += " CNTER "
            strSQL += ") VALUES ("

            ' KAISYA_CD comes from gstrKaiCd and not from the structure.
            strSQL += "'" & gstrKaiCd & "', " 'KAISYA_CD
            strSQL += "'" & Replace(PI_AddStruct.Code, "'", "''") & "', "
            ' Free-text columns use N'' literals so Unicode text is kept; codes, PASS and
            ' MAIL_PASS go in plain literals.
            strSQL += "N'" & Com06.Com06_ForSql(PI_AddStruct.Name, False) & "', "
            strSQL += "N'" & Com06.Com06_ForSql(PI_AddStruct.Remark, False) & "', "
            strSQL += "N'" & Com06.Com06_ForSql(PI_AddStruct.ALPHA_NM, False) & "', "
            strSQL += "N'" & Com06.Com06_ForSql(PI_AddStruct.GAZO_FILE_NM, False) & "', "
            strSQL += "'" & Replace(PI_AddStruct.BUKA_CD, "'", "''") & "', "
            strSQL += "'" & Com06.Com06_ForSql(PI_AddStruct.PASS, False) & "', "
            strSQL += "N'" & Com06.Com06_ForSql(PI_AddStruct.MAIL, False) & "', "
            strSQL += "N'" & Com06.Com06_ForSql(PI_AddStruct.MAIL_ACCOUNT, False) & "', "
            strSQL += "'" & Com06.Com06_ForSql(PI_AddStruct.MAIL_PASS, False) & "', "
            ' UseFlag is written as an unquoted number.
            strSQL += "" & CStr(PI_AddStruct.UseFlag) & ", "
            ' A blank date takes the server time from gcnnMain.GetSvrTime; a supplied one, such as
            ' the text SetToStruct produces, is written as given.
            If PI_AddStruct.RegisteredDate <> "" Then
                strSQL += "'" & Replace(PI_AddStruct.RegisteredDate, "'", "''") & "', "
            Else
                strSQL += " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.UpdatedDate <> "" Then
                strSQL += "'" & Replace(PI_AddStruct.UpdatedDate, "'", "''") & "', "
            Else
                strSQL += " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL += "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "
            ' CNTER always starts at 0 here, whatever PI_AddStruct.CNTER holds, so a later
            ' FncUpdate must pass 0 (or -1) as the counter for this new row.
            strSQL += "0 "
            strSQL += ") "

            'B-3 SQLの発行(RunSql関数)
            Com01Err = Database.RunSql(strSQL, 0)

            'B-4 エラー処理
            Select Case Com01Err
                Case Com01Def.Com01Err.PrKeyErr '主キー重複
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_AddStruct.Code & "])"
                    FncInsert = -100
                    Exit Try
                Case Com01Def.Com01Err.LockErr  'ロックされている様子？？
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_AddStruct.Code & "])"
                    FncInsert = -115
                    Exit Try
                ' Select Case takes the first matching branch, so the duplicate-key and lock cases
                ' are caught before this catch-all; any other non-Ok result leaves the return at
                ' -255.
                Case Is <> Com01Def.Com01Err.Ok  '例外以外----
                    PO_ErrMsg = "担当者マスタの追加に失敗しました。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_AddStruct.Code & "])"
                    Exit Try
            End Select
            'B-5 コミットの設定がTrueならコミット
            If PI_CanCommit = True Then
                ' The flag is cleared right after Commit so the Finally never tries to roll back a
                ' committed transaction.
                Database.Commit()
                bolTrnStartFlag = False
            End If
            'B-6 処理結果を返す(0)
            FncInsert = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & sf.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) _
                        & sf.GetMethod().Name
        Finally
            '例外の発生に拘わらず必ず処理される
            If FncInsert <> 0 And PI_CanCommit = True And bolTrnStartFlag = True Then
                'コミットの設定がTrueの場合、ロールバック
                Database.RollBack()
                bolTrnStartFlag = False
            End If
        End Try
    End Function

    ''' <summary>担当者マスターデータの更新処理</summary>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypTanto _
                            , ByRef PI_CanCommit As Boolean _
                            , ByRef PO_ErrMsg As String) As Integer
        ' Updates one staff row by TAN_CD and company: an optional BeginTrans, then FncLockMyRec
        ' with the CNTER read earlier, then an UPDATE that rewrites the editable columns and
        ' raises CNTER by one; RegisteredDate is left unchanged. Returns 0, the lock result (-100
        ' changed, -150 deleted, -255 other), -115 on a lock error from the UPDATE, or -255.
        Dim Com01Err As Com01Def.Com01Err
        Dim bolTrnStartFalg As Boolean = False
        Dim strSQL As String
        Dim LockSts As Integer
        Dim updCnt As Integer

        FncUpdate = -255

        Try
            PO_ErrMsg = ""

            'B-1.コミットの設定がTrueであればトランザクション開始
            If PI_CanCommit = True Then
                Com01Err = Database.BeginTrans()
                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolTrnStartFalg = True
            End If
            'B-2 対象レコードをロックする
            LockSts = FncLockMyRec(PI_UpdStruct.Code, PO_ErrMsg, PI_UpdStruct.CNTER)
            If LockSts <> 0 Then
                FncUpdate = LockSts
                Exit Try
            End If

            'B-3 SQL文の作成
            strSQL = ""

            strSQL = "UPDATE M29_TANTO SET "

            strSQL += " TAN_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Name, False) & "', "
            strSQL += " TAN_RM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Remark, False) & "', "
            strSQL += " ALPHA_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.ALPHA_NM, False) & "', "
            strSQL += " GAZO_FILE_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.GAZO_FILE_NM, False) & "', "
            strSQL += " BUKA_CD = '" & Replace(PI_UpdStruct.BUKA_CD, "'", "''") & "', "
            strSQL += " PASS = '" & Com06.Com06_ForSql(PI_UpdStruct.PASS, False) & "', "
            strSQL += " MAIL = N'" & Com06.Com06_ForSql(PI_UpdStruct.MAIL, False) & "', "
            strSQL += " MAIL_ACCOUNT = N'" & Com06.Com06_ForSql(PI_UpdStruct.MAIL_ACCOUNT, False) & "', "
            strSQL += " MAIL_PASS = '" & Com06.Com06_ForSql(PI_UpdStruct.MAIL_PASS, False) & "', "
            strSQL += " SIYO_KBN = " & CStr(PI_UpdStruct.UseFlag) & ", "
            '登録年月日はセットしない
            If PI_UpdStruct.UpdatedDate <> "" Then
                strSQL += " MNT_YMD = '" & Replace(PI_UpdStruct.UpdatedDate, "'", "''") & "', "
            Else
                strSQL += " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL += " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "
            ' The counter is raised in SQL, so after a successful update the caller's structure
            ' still holds the old value; reusing it for another update without rereading the row
            ' returns -100 from the lock check.
            strSQL += " CNTER = (CNTER + 1) "

            strSQL += "WHERE "

            ' Matches the same keys FncLockMyRec just locked.
            strSQL += " TAN_CD = '" & Replace(PI_UpdStruct.Code, "'", "''") & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            'B-3 SQLの発行(RunSql関数)
            Com01Err = Database.RunSql(strSQL, updCnt)

            'B-4 エラー処理
            Select Case Com01Err
                Case Com01Def.Com01Err.LockErr  'ロックされている様子？？
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_UpdStruct.Code & "])"
                    FncUpdate = -115
                    Exit Try
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "担当者マスタの更新に失敗しました。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_UpdStruct.Code & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    ' RunSql reports the affected row count in updCnt; anything other than exactly
                    ' 1 is treated as failure and returns -255 with a message.
                    If updCnt <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_UpdStruct.Code & "])"
                        Exit Try
                    End If
            End Select

            'B-5 コミットの設定がTrueならコミット
            If PI_CanCommit = True Then
                ' The flag is cleared right after Commit so the Finally does not roll back
                ' committed work.
                Database.Commit()
                bolTrnStartFalg = False
            End If

            'B-6 処理結果を返す(0)
            FncUpdate = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & sf.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) _
                        & sf.GetMethod().Name
        Finally
            If FncUpdate <> 0 And PI_CanCommit = True And bolTrnStartFalg = True Then
                'コミットの設定がTrueの場合、ロールバック
                Database.RollBack()
                bolTrnStartFalg = False
            End If

        End Try
    End Function

    ''' <summary>
    '''削除対象データを削除。またコード設定されている他マスタ、マスタ連動データの処理を行う
    ''' </summary>
    '''<returns>0以外：エラー 0:成功 -105:参照されているため削除できない場合 他:エラー></returns>
    Public Function FncDelete(PI_Cd As String _
                            , ByRef PI_CanCommit As Boolean _
                            , ByRef PO_ErrMsg As String) As Integer
        ' Deletes a staff row and its dependent settings. FncDeleteCheck runs first, outside any
        ' transaction, and a reference found there returns -105 before anything is locked. Then
        ' the row is locked without a counter check and deleted, and FncDeleteOtherMst clears the
        ' dependent tables, all inside one transaction when PI_CanCommit is True, so a failure at
        ' any step also rolls back the main delete.
        Dim Com01Err As Com01Def.Com01Err
        Dim bolTrnStartFlag As Boolean = False
        Dim strSQL As String
        Dim LockSts As Integer

        FncDelete = -255

        Try
            PO_ErrMsg = ""

            'A-1.使用チェック
            LockSts = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' A negative check result is a failure and returns -255 with the message set by the
            ' check.
            If LockSts < 0 Then
                Exit Try
            End If
            ' 15:データあり・更新不可・・・エラーメッセージを返して終了
            If LockSts = 15 Then
                FncDelete = -105
                Exit Try
            End If

            'B-1.コミットの設定がTrueであればトランザクション開始
            If PI_CanCommit = True Then
                Com01Err = Database.BeginTrans()
                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bolTrnStartFlag = True
            End If

            'B-2. 削除対象のレコードをロック
            LockSts = FncLockMyRec(PI_Cd, PO_ErrMsg) 'PI_OldCnter未記入
            If LockSts <> 0 Then
                FncDelete = LockSts
                Exit Try
            End If
            'B-3. 主テーブルのDELETE
            strSQL = ""
            ' Deletes by the same keys the lock used.
            strSQL = "DELETE FROM M29_TANTO "
            strSQL += "WHERE "
            strSQL += " TAN_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "

            Com01Err = Database.RunSql(strSQL, 0)

            'B-4. エラー処理
            Select Case Com01Err
                Case Com01Def.Com01Err.LockErr  'ロックされている様子？？
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                    FncDelete = -115
                    Exit Try
                Case Com01Def.Com01Err.Ok '成功
                Case Else 'エラー
                    PO_ErrMsg = "担当者マスタの更新に失敗しました。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                    Exit Try
            End Select


            'B-5. コード設定されている他マスタの処理(マスタ連動データの処理)
            LockSts = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            ' Only a negative result counts as failure, leaving -255 and triggering the rollback
            ' when this call owns the transaction.
            If LockSts < 0 Then
                Exit Try
            End If

            'B-6 コミットの設定がTrueならコミット
            If PI_CanCommit = True Then
                Database.Commit()
                bolTrnStartFlag = False
            End If

            'B-7 処理結果を返す(0)
            FncDelete = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & sf.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) _
                        & sf.GetMethod().Name
        Finally
            If FncDelete <> 0 And PI_CanCommit = True And bolTrnStartFlag = True Then
                'コミットの設定がTrueの場合、ロールバック
                Database.RollBack()
                bolTrnStartFlag = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' 該当コードのレコードをロックする
    ''' </summary>
    ''' <param name="PI_Cd">IN 主キー(担当者CD)</param>
    ''' <param name="PO_ErrMsg">OUT エラーメッセージ</param>
    ''' <param name="PI_OldCnter">IN 省略可能 画面表示時のカウンタ値</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    Public Function FncLockMyRec(PI_Cd As String _
                               , ByRef PO_ErrMsg As String _
                               , Optional PI_OldCnter As Integer = -1) As Integer

        ' Takes an update lock on the row with SELECT ... WITH (UPDLOCK); SQL Server holds it
        ' until the surrounding transaction ends, and outside a transaction it is released when
        ' the SELECT completes. Returns 0 when the row is locked and any given counter matches,
        ' -100 when CNTER differs from PI_OldCnter, -150 when the row no longer exists, and -255
        ' on a lock error or any other failure.
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As String
        Dim dtsData As DataSet = Nothing

        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""
            strSQL = ""
            strSQL = "SELECT CNTER FROM M29_TANTO WITH (UPDLOCK) "
            strSQL += "WHERE "
            strSQL += " TAN_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL += " KAISYA_CD = '" & gstrKaiCd & "'  "

            dtsData = New DataSet()
            Com01Err = Database.ExecuteAdapter(strSQL, dtsData, "")
            Select Case Com01Err
                ' A lock conflict here leaves the result at -255, unlike the -115 that FncInsert,
                ' FncUpdate and FncDelete return for a lock error from RunSql.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    ' -1, the default, means there is no counter to compare, as in FncDelete.
                    If PI_OldCnter = -1 Then
                        Exit Select
                    End If
                    If CInt(dtsData.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                        FncLockMyRec = -100
                        Exit Try
                    End If
                ' Inv, meaning no row was found, is reported as the row having been deleted after
                ' the caller read it.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                    FncLockMyRec = -150
                    Exit Try
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg += "(担当者マスタ　担当者コード=" & PI_Cd & ")"
                    Exit Try
            End Select

            'Dataset破棄
            dtsData.Dispose()
            dtsData = Nothing

            FncLockMyRec = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & sf.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) _
                        & sf.GetMethod().Name
        Finally
            Try
                If dtsData IsNot Nothing Then
                    dtsData.Dispose()
                End If
            Catch ex As Exception
                '例外は無視する
            End Try
        End Try

    End Function

    ''' <summary>
    ''' 削除可能チェック
    ''' </summary>
    ''' <param name="PI_DelCd">IN 削除するCD</param>
    ''' <param name="PO_ErrMsg">OUT エラーメッセージ</param>
    ''' <returns>0:データなし 15:データあり(更新不可) 0以外:エラー</returns>
    Public Function FncDeleteCheck(PI_DelCd As String _
                                 , ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when PI_DelCd appears in none of the twelve referencing tables, 15 with a
        ' message naming the first table where it is found, and -255 on a failed query. Nine
        ' transaction-header tables are checked on TAN_CD and three masters on EIG_TNT_CD, all
        ' limited to gstrKaiCd.
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As String
        Dim dtsData As DataSet = Nothing
        Dim typDeleteCheck As typDelCheck
        Dim lisDeleteCheck As List(Of typDelCheck) = New List(Of typDelCheck)
        Dim ii As Integer

        FncDeleteCheck = -255

        Try
            PO_ErrMsg = ""
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("D01_MIT_HD", "見積データ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("D06_JYU_HD", "受注データ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("D11_URI_HD", "売上データ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("D21_HTU_HD", "発注データ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("D31_SIR_HD", "仕入データ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("D41_NYUSYU_HD", "入出庫データ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("D61_PRD_HD", "生産データ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("D71_NYUKN_HD", "入金データ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("D81_SHA_HD", "支払データ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("M32_TOKSK", "得意先マスタ", "EIG_TNT_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("M42_SIRSK", "仕入先マスタ", "EIG_TNT_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("M50_SOUKO", "倉庫マスタ", "EIG_TNT_CD")
            lisDeleteCheck.Add(typDeleteCheck)

            ' Tables are checked in list order and the loop stops at the first hit, so the message
            ' names only the earliest table in that order, not every table that uses the code.
            For ii = 0 To lisDeleteCheck.Count - 1
                'A-1.SQL文の作成
                strSQL = ""
                ' Matching values are selected only to learn whether any exist: Ok from
                ' ExecuteAdapter is read as at least one row and Inv as none.
                strSQL = "SELECT " & lisDeleteCheck(ii).ColNm & " FROM " & lisDeleteCheck(ii).TableName & " WHERE " & lisDeleteCheck(ii).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' "
                strSQL += " AND KAISYA_CD = '" & gstrKaiCd & "' "
                'A-2 SQL発行
                dtsData = New DataSet()
                Com01Err = Database.ExecuteAdapter(strSQL, dtsData, "")
                Select Case Com01Err
                    Case Com01Def.Com01Err.Ok
                        PO_ErrMsg = "この担当者は使用されているため削除できません(" & lisDeleteCheck(ii).TableDisplayName & "　担当者コード[" & PI_DelCd & "])"
                        FncDeleteCheck = 15
                        Exit Try
                    ' No use in this table, so the loop continues with the next one.
                    Case Com01Def.Com01Err.Inv
                    Case Else
                        PO_ErrMsg = lisDeleteCheck(ii).TableDisplayName & "での使用チェックに失敗しました(担当者コード[" & PI_DelCd & "])"
                        Exit Try
                End Select
                'Dataset破棄
                dtsData.Dispose()
            Next ii
            FncDeleteCheck = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & sf.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) _
                        & sf.GetMethod().Name
        Finally

        End Try
    End Function

    ''' <summary>
    ''' 削除可能チェックテーブル情報格納構造体
    ''' </summary>
    Private Structure typDelCheck
        ''' <summary>
        ''' Describes one table for FncDeleteCheck and FncDeleteOtherMst: the table and column names
        ''' are concatenated into SQL, and the display name appears only in messages.
        ''' </summary>
        Dim TableName As String         'テーブル名
        Dim TableDisplayName As String  'テーブル日本語名称
        Dim ColNm As String             '該当カラム名
        Public Sub SetValue(ByVal PI_tblNm As String, ByVal PI_JpnNm As String, ByVal PI_ColNm As String)
            TableName = PI_tblNm
            TableDisplayName = PI_JpnNm
            ColNm = PI_ColNm
        End Sub
    End Structure

    ''' <summary>
    ''' コード設定されている他マスタの処理(マスタ連動データの処理)
    ''' </summary>
    ''' <param name="PI_DelCd">IN 削除対象CD</param>
    ''' <param name="PO_ErrMsg">OUT エラーメッセージ</param>
    ''' <returns>0:成功 0以外：エラー</returns>
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String _
                                    , ByRef PO_ErrMsg As String) As Integer
        ' Deletes the rows keyed by PI_DelCd from four dependent tables for the current company,
        ' stopping at the first table whose RunSql result is negative and returning -255. It opens
        ' no transaction of its own; FncDelete calls it inside its transaction, so with
        ' PI_CanCommit True a failure also undoes the earlier deletes.
        Dim strSQL As String
        Dim typDeleteCheck As typDelCheck
        Dim lisDeleteCheck As List(Of typDelCheck) = New List(Of typDelCheck)
        Dim ii As Integer

        FncDeleteOtherMst = -255

        Try
            PO_ErrMsg = ""
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("C11_KOUMOKU", "項目スキップ設定", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("C15_UNYO", "運用設定マスタ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("M30_KENGEN", "担当者権限マスタ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)
            typDeleteCheck = New typDelCheck()
            typDeleteCheck.SetValue("M93_TANTO_YOSAN", "担当者予算マスタ", "TAN_CD")
            lisDeleteCheck.Add(typDeleteCheck)


            For ii = 0 To lisDeleteCheck.Count - 1
                'A-1.SQL文の作成
                strSQL = ""
                strSQL = "DELETE FROM " & lisDeleteCheck(ii).TableName & " WHERE "
                strSQL += " " & lisDeleteCheck(ii).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' AND "
                strSQL += " KAISYA_CD = '" & gstrKaiCd & "' "
                'A-2. SQL発行
                If Database.RunSql(strSQL, 0) < 0 Then
                    PO_ErrMsg = lisDeleteCheck(ii).TableDisplayName & "からの削除に失敗しました(担当者コード[" & PI_DelCd & "])"
                    Exit Try
                End If
            Next ii
            FncDeleteOtherMst = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & sf.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) _
                        & sf.GetMethod().Name
        Finally
        End Try
    End Function

End Class
