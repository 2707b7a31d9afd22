''' <summary>
''' Reads, inserts, updates and deletes department rows in M28_BUKA for the company code held in
''' FK01.gstrKaiCd, and checks those rows before changes are saved. The two GetBuka overloads and
''' GetOneBuka all take their SELECT from FncMakeSqlRead. FncMakeSqlRead builds its filters from the
''' shared m_Joken fields, so callers set m_Joken before reading, and GetOneBuka overwrites it.
''' FncUpdate and FncDelete call FncLockMyRec inside their own transaction to take an update lock
''' and, for updates, to compare the CNTER lock counter; FncDelete first calls FncDeleteCheck to
''' look for referencing rows in ten other tables. Methods return 0 on success, 15 when a read finds
''' nothing, negative codes for handled conflicts and -255 for any other failure, with the text in
''' PO_ErrMsg.
''' </summary>
Public Class CLS_M28_Buka

#Region "定数定義"
    ''' <summary>
    ''' Used only as the prefix of the exception message thrown by the constructor.
    ''' </summary>
    Private Const C_CLASS_NAME As String = "CLS_M28_001"    'クラス名
#End Region

#Region "部課 構造体"
    ''' <summary>
    ''' One M28_BUKA row, with both timestamps held as formatted text and JIGYOU_RM taken from the
    ''' joined office table. KousinSiji is set only by Initialize; no SQL in this class reads or
    ''' writes it.
    ''' </summary>
    Public Structure gtypBuka
        Public Code As String                               '部課コード
        Public Name As String                               '部課名
        Public Remark As String                             '部課略名
        Public BusinessCode As String                       '事業所コード
        Public BusinessRemark As String                     '事業所略名
        Public YayoiDepartment As String                    '弥生部門
        Public BugyoDepartment As String                    '奉行部門
        Public DAIJIN_BMN As String                         '大臣部門
        Public RegisteredDate As String                     '登録日時
        Public UpdatedDate As String                        '更新日時
        Public INPMAN As String                             '入力者
        ''' <summary>
        ''' Row version read from the table. FncUpdate passes it to FncLockMyRec, which compares it
        ''' with the stored value before the UPDATE adds 1. The value -1, set by Initialize, means
        ''' no counter was read and turns that comparison off.
        ''' </summary>
        Public CNTER As Integer                             'ロックカウンタ
        '↓再計算実行状況
        Public KousinSiji As MstDef.defKousin    '更新指示
        '↑再計算実行状況
        Public Sub Initialize()
            ' Initialize clears every string to "", sets CNTER to -1 and KousinSiji to Skip.
            ' SetToStruct calls it before filling a row, so KousinSiji goes back to Skip for each
            ' row.
            Me.Code = ""
            Me.Name = ""
            Me.Remark = ""
            Me.BusinessCode = ""
            Me.BusinessRemark = ""
            Me.YayoiDepartment = ""
            Me.BugyoDepartment = ""
            Me.DAIJIN_BMN = ""
            Me.RegisteredDate = ""
            Me.UpdatedDate = ""
            Me.INPMAN = ""
            Me.CNTER = -1
            Me.KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure
#End Region

#Region "検索条件 構造体"
    ''' <summary>
    ''' Filter set that FncMakeSqlRead turns into the WHERE clause. An empty string field or a Cnter
    ''' of -1 adds no condition; every other value adds one condition, joined with AND.
    ''' </summary>
    Public Structure gtypSearch
        Public CodeFrom As String                           '検索条件 部課コード1
        Public CodeTo As String                             '検索条件 部課コード2
        Public Cd_Not As String                             '検索条件 除部課コード
        Public Nm_Like As String                            '検索条件 部課名
        Public Rm_Like As String                            '検索条件 部課略名
        Public BusinessCode As String                       '検索条件 事業所コード
        Public YayoiDepartment As String                    '検索条件 弥生部門
        Public BugyoDepartment As String                    '検索条件 奉行部門
        Public DaijinBmn As String                          '検索条件 大臣部門
        Public TrkDate1 As String                           '検索条件 登録期間
        Public TrkDate2 As String                           '検索条件 登録期間
        Public MntDate1 As String                           '検索条件 更新期間
        Public MntDate2 As String                           '検索条件 更新期間
        Public Inpman As String                             '検索条件 入力者
        ''' <summary>
        ''' Any value other than -1, including 0, adds an exact CNTER match.
        ''' </summary>
        Public Cnter As Integer                             '検索条件 ロックカウンタ
        ''' <summary>
        ''' 0 sorts by code ascending, 1 by code descending, 2 by office code and then department
        ''' code. Any other value adds no ORDER BY at all.
        ''' </summary>
        Public Junjo As Integer                             '検索条件 ソート順
        ''' <summary>
        ''' Resets all filters to "none" and the sort order to 0, which gives code ascending.
        ''' </summary>
        Public Sub Initialize()
            Me.CodeFrom = ""
            Me.CodeTo = ""
            Me.Cd_Not = ""
            Me.Nm_Like = ""
            Me.Rm_Like = ""
            Me.BusinessCode = ""
            Me.YayoiDepartment = ""
            Me.BugyoDepartment = ""
            Me.DaijinBmn = ""
            Me.TrkDate1 = ""
            Me.TrkDate2 = ""
            Me.MntDate1 = ""
            Me.MntDate2 = ""
            Me.Inpman = ""
            Me.Cnter = -1
            Me.Junjo = 0
        End Sub
    End Structure
#End Region

#Region "変数定義"
    ''' <summary>
    ''' Every SELECT, RunSql, BeginTrans, Commit and RollBack in this class goes through this
    ''' object, which the constructor sets.
    ''' </summary>
    Public Database As Com01                       'DatabaseAccessクラスオブジェクト変数
    ''' <summary>
    ''' Persistent search state that FncMakeSqlRead reads at each call. GetOneBuka resets it and
    ''' leaves CodeFrom and CodeTo set to the code it looked up, so a later GetBuka call stays
    ''' limited to that code until the caller resets or overwrites these fields.
    ''' </summary>
    Public m_Joken As gtypSearch                            '検索条件構造体変数
#End Region

    ''' <summary>
    ''' One table to probe in FncDeleteCheck: TableName and ColNm go into the SQL, and TableLabel
    ''' goes into the message.
    ''' </summary>
    Private Structure typDelCheck
        Public TableName As String                          '使用チェック対象テーブル名
        Public TableLabel As String                         '使用チェック対象テーブル日本語名
        Public ColNm As String                              '使用チェック対象カラム名
        Public Sub SetValue(ByVal PI_tblNm As String _
                          , ByVal PI_JpnNm As String _
                          , ByVal PI_ColNm As String)

            Me.TableName = PI_tblNm
            Me.TableLabel = PI_JpnNm
            Me.ColNm = PI_ColNm

        End Sub
    End Structure

    ''' <summary>
    ''' Throws at once when PI_Com01 is Nothing, so Database is never Nothing afterwards. m_Joken
    ''' starts with no filters and sort order 0.
    ''' </summary>
    Sub New(ByRef PI_Com01 As Com01)

        If PI_Com01 Is Nothing Then
            Throw New Exception(C_CLASS_NAME & "初期化エラー  PI_Com01がNothingです")
        End If
        'DatabaseAccessクラスオブジェクトを受け取る
        Database = PI_Com01

        '検索条件を初期化
        m_Joken.Initialize()

    End Sub

#Region "部課データ読込"
    ''' <summary>
    ''' Runs the m_Joken query and appends one gtypBuka per row to the caller's list, which is
    ''' cleared first. Returns 0 on success and 15 when the adapter reports Inv; in that case the
    ''' list stays empty. When the list is Nothing, the read fails or an exception is thrown, it
    ''' returns -255 and PO_ErrMsg holds the reason.
    ''' </summary>
    Public Function GetBuka(ByRef PO_DataList As List(Of gtypBuka) _
                           , ByRef PO_ErrMsg As String) As Integer
        Dim RtCode As Int32 = -255

        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim Sql As String = ""
        Dim Ds As DataSet = Nothing
        ' One variable is reused for every row. Because gtypBuka is a Structure, each List.Add
        ' stores its own copy, so later rows do not overwrite earlier entries.
        Dim Struct As gtypBuka
        Struct = New gtypBuka

        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                '引数エラー
                PO_ErrMsg = "部課データを設定するリストがNothingです"
                Exit Try
            End If

            '初期化
            PO_DataList.Clear()

            Sql = ""
            ' The WHERE clause always ends with the company-code condition, so even with all
            ' filters empty the query returns only this company's rows.
            Sql = FncMakeSqlRead()

            Ds = New DataSet
            SQLCom = Database.ExecuteAdapter(Sql, Ds, "")
            ' Any result below Ok counts as a read failure and leaves the return code at -255.
            If SQLCom < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "部課マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv is handled as "no matching rows": it returns 15 rather than an error, and
            ' PO_ErrMsg stays "".
            If SQLCom = Com01Def.Com01Err.Inv Then
                RtCode = 15
                Ds.Dispose()
                Ds = Nothing
                Exit Try
            End If

            '部課データをリストに追加
            For i As Integer = 0 To Ds.Tables(0).Rows.Count - 1
                ' SetToStruct calls Initialize on Struct first, so no field from the previous row
                ' carries over.
                SetToStruct(Ds.Tables(0).Rows(i), Struct)
                PO_DataList.Add(Struct)
            Next i

            ' Setting Ds to Nothing after Dispose stops the Finally block from disposing it a
            ' second time.
            Ds.Dispose()
            Ds = Nothing

            RtCode = 0

        Catch ex As Exception
            ' A StackTrace created here has the current method as frame 0. The message therefore
            ' names this class and GetBuka, not the method where the exception came from.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' The inner Try swallows any exception from Dispose, so cleanup cannot replace the
            ' return code already set.
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return RtCode
    End Function

    ''' <summary>
    ''' Copies one result row into PO_Struct by column name. CStr and CDate throw on DBNull, so
    ''' every selected column needs a value. JIGYOU_RM always has one because FncMakeSqlRead wraps
    ''' it in IsNull(..., ''), which covers rows whose office is missing from the left join.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypBuka)

        PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.Code = CStr(.Item("BUKA_CD"))
            PO_Struct.Name = CStr(.Item("BUKA_NM"))
            PO_Struct.Remark = CStr(.Item("BUKA_RM"))
            PO_Struct.BusinessCode = CStr(.Item("JIGYOU_CD"))
            PO_Struct.BusinessRemark = CStr(.Item("JIGYOU_RM"))
            PO_Struct.YayoiDepartment = CStr(.Item("YAYOI_BMN"))
            PO_Struct.BugyoDepartment = CStr(.Item("BUGYO_BMN"))
            PO_Struct.DAIJIN_BMN = CStr(.Item("DAIJIN_BMN"))
            ' Both timestamps become text in the fixed pattern yyyy/MM/dd HH:mm:ss with invariant
            ' formatting, so the text is the same whatever the machine's regional settings.
            PO_Struct.RegisteredDate = CDate((.Item("TRK_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.UpdatedDate = CDate((.Item("MNT_YMD"))).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN"))
            ' This value is the baseline that FncUpdate later checks through FncLockMyRec.
            PO_Struct.CNTER = CInt(.Item("CNTER"))
        End With
    End Sub

#Region "部課データ読込"
    ''' <summary>
    ''' Fills the caller's DataSet under the table name PI_TableNm, with no conversion to
    ''' structures. It uses the same m_Joken query and the same return codes as the list overload.
    ''' The caller owns the DataSet, so it is not disposed here, and PO_ErrMsg is not cleared on
    ''' entry.
    ''' </summary>
    Public Function GetBuka(ByRef PO_Ds As DataSet _
                           , ByRef PI_TableNm As String _
                           , ByRef PO_ErrMsg As String) As Integer
        Dim RtCode As Int32 = -255

        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim Sql As String = ""

        Try
            If PO_Ds Is Nothing Then
                '引数エラー
                PO_ErrMsg = "部課データを設定するDataSetがNothingです"
                Exit Try
            End If

            Sql = ""
            Sql = FncMakeSqlRead()

            ' ExecuteAdapter writes straight into PO_Ds, so on success the rows are already in the
            ' caller's object.
            SQLCom = Database.ExecuteAdapter(Sql, PO_Ds, PI_TableNm)
            If SQLCom < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "部課マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If SQLCom = Com01Def.Com01Err.Inv Then
                RtCode = 15
                Exit Try
            End If

            RtCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return RtCode
    End Function
#End Region

#End Region

#Region "部課読込用Sql文作成"
    ''' <summary>
    ''' Selects every M28_BUKA column plus the office short name through a LEFT JOIN matched on both
    ''' JIGYOU_CD and KAISYA_CD, so the name comes from the same company's office row. Each active
    ''' filter appends "condition AND ", and the company clause closes the chain. For example,
    ''' CodeFrom "010" and CodeTo "020" give WHERE BK.BUKA_CD &gt;= '010' AND BK.BUKA_CD &lt;= '020'
    ''' AND BK.KAISYA_CD = company.
    ''' </summary>
    Private Function FncMakeSqlRead() As String
        Dim Sql As String = ""

        Sql = ""

        Sql = "SELECT "
        Sql += " BK.BUKA_CD, "
        Sql += " BK.BUKA_NM, "
        Sql += " BK.BUKA_RM, "
        Sql += " BK.JIGYOU_CD, "
        Sql += " IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
        Sql += " BK.YAYOI_BMN, "
        Sql += " BK.BUGYO_BMN, "
        Sql += " BK.DAIJIN_BMN, "
        Sql += " BK.TRK_YMD, "
        Sql += " BK.MNT_YMD, "
        Sql += " BK.INPMAN, "
        Sql += " BK.CNTER "
        Sql += "FROM "
        Sql += " M28_BUKA AS BK "
        Sql += "LEFT JOIN M20_JIGYOUSYO AS JG ON "
        Sql += " JG.JIGYOU_CD = BK.JIGYOU_CD AND "
        Sql += " JG.KAISYA_CD = BK.KAISYA_CD "

        With Me.m_Joken
            Sql += "WHERE "

            ' Both bounds are inclusive string comparisons. CodeFrom alone gives an open-ended
            ' range, and equal From and To values give an exact match, which is how GetOneBuka
            ' uses them.
            If .CodeFrom <> "" Then
                Sql += " BK.BUKA_CD >= '" & Com06.Com06_ForSql(.CodeFrom, False) & "' AND "
            End If

            If .CodeTo <> "" Then
                Sql += " BK.BUKA_CD <= '" & Com06.Com06_ForSql(.CodeTo, False) & "' AND "
            End If

            ' Removes one code from the result.
            If .Cd_Not <> "" Then
                Sql += " BK.BUKA_CD <> '" & Com06.Com06_ForSql(.Cd_Not, False) & "' AND "
            End If

            ' The value is wrapped in % on both sides, so it matches names that contain it
            ' anywhere.
            If .Nm_Like <> "" Then
                Sql += " BK.BUKA_NM LIKE '%" & Com06.Com06_ForSql(.Nm_Like, False) & "%' AND "
            End If

            If .Rm_Like <> "" Then
                Sql += " BK.BUKA_RM LIKE '%" & Com06.Com06_ForSql(.Rm_Like, False) & "%' AND "
            End If

            If .BusinessCode <> "" Then
                Sql += " BK.JIGYOU_CD = '" & Com06.Com06_ForSql(.BusinessCode, False) & "' AND "
            End If

            If .YayoiDepartment <> "" Then
                Sql += " BK.YAYOI_BMN = '" & Com06.Com06_ForSql(.YayoiDepartment, False) & "' AND "
            End If

            If .BugyoDepartment <> "" Then
                Sql += " BK.BUGYO_BMN = '" & Com06.Com06_ForSql(.BugyoDepartment, False) & "' AND "
            End If

            If .DaijinBmn <> "" Then
                Sql += " BK.DAIJIN_BMN = '" & Com06.Com06_ForSql(.DaijinBmn, False) & "' AND "
            End If

            ' The date bounds are compared as text exactly as supplied, and both ends are
            ' inclusive.
            If .TrkDate1 <> "" Then
                Sql += " BK.TRK_YMD >= '" & Com06.Com06_ForSql(.TrkDate1, False) & "' AND "
            End If

            If .TrkDate2 <> "" Then
                Sql += " BK.TRK_YMD <= '" & Com06.Com06_ForSql(.TrkDate2, False) & "' AND "
            End If

            If .MntDate1 <> "" Then
                Sql += " BK.MNT_YMD >= '" & Com06.Com06_ForSql(.MntDate1, False) & "' AND "
            End If

            If .MntDate2 <> "" Then
                Sql += " BK.MNT_YMD <= '" & Com06.Com06_ForSql(.MntDate2, False) & "' AND "
            End If

            If .Inpman <> "" Then
                Sql += " BK.INPMAN = '" & Com06.Com06_ForSql(.Inpman, False) & "' AND "
            End If

            ' Cnter is an integer and is concatenated without quotes.
            If .Cnter <> -1 Then
                Sql += " BK.CNTER = " & .Cnter & " AND "
            End If

            ' This clause always comes last and has no trailing AND, which keeps the chain of
            ' filters valid in every case.
            Sql += " BK.KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'ソート
            Select Case .Junjo
                Case 0  '部課コード順
                    Sql += "ORDER BY BK.BUKA_CD ASC "
                Case 1  '部課コード順 (降順)
                    Sql += "ORDER BY BK.BUKA_CD DESC "
                ' BUKA_CD acts as the second key, so departments under the same office come out in
                ' code order.
                Case 2  '事業所コード順
                    Sql += "ORDER BY BK.JIGYOU_CD ASC, BK.BUKA_CD ASC "
            End Select

        End With

        Return Sql

    End Function
#End Region

#Region "部課データ1件読込"
    ''' <summary>
    ''' Reads one department by exact code into PO_Data, which is re-initialized first. If no row
    ''' matches, the result is 15 and PO_Data keeps its Initialize values, including CNTER -1.
    ''' Failures and exceptions return -255 with a message.
    ''' </summary>
    Public Function GetOneBuka(ByVal PI_Cd As String _
                              , ByRef PO_Data As gtypBuka _
                              , ByRef PO_ErrMsg As String _
                     , Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) As Integer

        Dim RtCode As Int32 = -255

        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim Sql As String = ""
        Dim Ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '初期化
            PO_Data.Initialize()

            '条件クリア
            m_Joken.Initialize()
            ' m_Joken is reset and then narrowed to this one code, so any filters the caller had
            ' set are lost and remain replaced after the call.
            Me.m_Joken.CodeFrom = PI_Cd
            Me.m_Joken.CodeTo = PI_Cd

            Sql = ""
            Sql = FncMakeSqlRead()

            Ds = New DataSet
            SQLCom = Database.ExecuteAdapter(Sql, Ds, "")
            If SQLCom < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "部課マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If SQLCom = Com01Def.Com01Err.Inv Then
                RtCode = 15
                Ds.Dispose()
                Ds = Nothing
                Exit Try
            End If

            ' Only row 0 is copied. With both bounds equal to PI_Cd, the matches are this
            ' company's rows whose BUKA_CD equals PI_Cd.
            SetToStruct(Ds.Tables(0).Rows(0), PO_Data)
            Ds.Dispose()
            Ds = Nothing

            RtCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return RtCode
    End Function
#End Region

#Region "部課データ追加処理"
    ''' <summary>
    ''' Inserts a new row for the current company with CNTER 0. When PI_CanCommit is True, this call
    ''' begins the transaction, commits it on success and rolls it back in Finally on failure; when
    ''' False, nothing is committed or rolled back here. Returns 0 on success, -100 for a duplicate
    ''' key, -115 for a lock error, and -255 otherwise.
    ''' </summary>
    Public Function FncInsert(ByRef PI_AddStruct As gtypBuka, ByRef PI_CanCommit As Boolean _
                            , ByRef PO_ErrMsg As String) As Integer

        Dim RtCode As Int32 = -255

        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim SQL As String = ""
        ' True only while a transaction that this call began is open. Finally checks it so that it
        ' never rolls back a transaction it did not begin.
        Dim bTransStarted As Boolean = False

        Dim Hsns As Integer = 0
        Try
            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit Then
                ' Any result other than Ok stops the call with -255 before any SQL runs.
                SQLCom = Database.BeginTrans()
                If SQLCom <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTransStarted = True
            End If

            '追加処理
            SQL = ""
            ' The key and company code come from the arguments and FK01.gstrKaiCd; the timestamps
            ' and CNTER are decided below.
            SQL = "INSERT INTO M28_BUKA ("
            SQL += " KAISYA_CD, "
            SQL += " BUKA_CD, "
            SQL += " BUKA_NM, "
            SQL += " BUKA_RM, "
            SQL += " JIGYOU_CD, "
            SQL += " YAYOI_BMN, "
            SQL += " BUGYO_BMN, "
            SQL += " DAIJIN_BMN, "
            SQL += " TRK_YMD, "
            SQL += " MNT_YMD, "
            SQL += " INPMAN, "
            SQL += " CNTER "
            SQL += ") VALUES ("
            SQL += "'" & FK01.gstrKaiCd & "', "                                         '会社コード
            SQL += "'" & Com06.Com06_ForSql(PI_AddStruct.Code, False) & "', "            '部課コード
            ' The name, short name and YayoiDepartment values use N'...' literals, so SQL Server
            ' treats them as Unicode text; the other strings are plain literals.
            SQL += "N'" & Com06.Com06_ForSql(PI_AddStruct.Name, False) & "', "           '部課名
            SQL += "N'" & Com06.Com06_ForSql(PI_AddStruct.Remark, False) & "', "         '部課略名
            SQL += "'" & Com06.Com06_ForSql(PI_AddStruct.BusinessCode, False) & "', "    '事業所コード
            SQL += "N'" & Com06.Com06_ForSql(PI_AddStruct.YayoiDepartment, False) & "', "    '弥生部門
            SQL += "'" & Com06.Com06_ForSql(PI_AddStruct.BugyoDepartment, False) & "', "     '奉行部門
            SQL += "'" & Com06.Com06_ForSql(PI_AddStruct.DAIJIN_BMN, False) & "', "          '大臣部門
            ' A non-empty RegisteredDate is inserted as given. An empty one is replaced by the
            ' time from FK01.gcnnMain.GetSvrTime(False), an object other than Database.
            If Not PI_AddStruct.RegisteredDate = "" Then
                SQL += "'" & Com06.Com06_ForSql(PI_AddStruct.RegisteredDate, False) & "', "  '登録日時
            Else
                SQL += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"                        '登録日時 (SQLサーバー日付3/21追加)
            End If
            If Not PI_AddStruct.UpdatedDate = "" Then
                SQL += "'" & Com06.Com06_ForSql(PI_AddStruct.UpdatedDate, False) & "', "     '更新日時
            Else
                SQL += " '" & FK01.gcnnMain.GetSvrTime(False) & "',"                        '更新日時 (SQLサーバー日付3/21追加)
            End If
            SQL += "'" & Com06.Com06_ForSql(PI_AddStruct.INPMAN, False) & "', "              '入力者
            ' Every new row starts at counter 0, and each successful FncUpdate adds 1.
            SQL += "0 "                                             'カウンタ
            SQL += ") "

            SQLCom = Database.RunSql(SQL, Hsns)
            Select Case SQLCom
                ' A duplicate key maps to -100, matching the code FncLockMyRec uses for a counter
                ' conflict.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_AddStruct.Code & "])"
                    RtCode = -100
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_AddStruct.Code & "])"
                    RtCode = -115
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    '処理なし

                Case Else
                    ' Any other error keeps -255.
                    PO_ErrMsg = "部課マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_AddStruct.Code & "])"
                    Exit Try
            End Select

            'コミット処理
            If PI_CanCommit Then
                ' If Commit throws, bTransStarted is still True and RtCode is still -255, so
                ' Finally attempts a RollBack.
                Database.Commit()
                bTransStarted = False
            End If

            RtCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' The rollback runs only when all three conditions hold: the call failed, it was
            ' allowed to own the transaction, and the transaction was actually begun.
            If RtCode <> 0 And PI_CanCommit = True And bTransStarted = True Then
                Database.RollBack()
                bTransStarted = False
            End If
        End Try

        Return RtCode
    End Function
#End Region

#Region "部課データ更新処理"
    ''' <summary>
    ''' Updates the editable columns of one row and adds 1 to CNTER. BUKA_CD, KAISYA_CD and TRK_YMD
    ''' are never changed. The steps run in order: begin the transaction when owned, lock the row
    ''' and check its counter with FncLockMyRec, then run the UPDATE. Returns 0, FncLockMyRec's
    ''' non-zero code (-100, -150 or -255), -115 for a lock error, or -255 for other failures,
    ''' including no row updated.
    ''' </summary>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypBuka, ByRef PI_CanCommit As Boolean _
                            , ByRef PO_ErrMsg As String) As Integer

        Dim RtCode As Int32 = -255

        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim SQL As String = ""
        Dim bTransStarted As Boolean = False

        Dim Hsns As Integer = 0
        Dim LockRet As Integer = 0
        Try
            PO_ErrMsg = ""

            'トランザクション開始
            If PI_CanCommit Then
                SQLCom = Database.BeginTrans()
                If SQLCom <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTransStarted = True
            End If

            'ロック確認
            LockRet = FncLockMyRec(PI_UpdStruct.Code, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The lock check comes after BeginTrans so that the UPDLOCK taken by its SELECT lasts
            ' until commit or rollback. A lock wait failure in FncLockMyRec arrives here as -255,
            ' not -115. A CNTER of -1 skips the version comparison.
            If LockRet <> 0 Then
                RtCode = LockRet
                Exit Try
            End If

            '更新処理
            SQL = ""
            SQL = "UPDATE M28_BUKA SET "
            SQL += " BUKA_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Name, False) & "', "                   '部課名
            SQL += " BUKA_RM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Remark, False) & "', "                 '部課略名
            SQL += " JIGYOU_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.BusinessCode, False) & "', "          '事業所コード
            SQL += " YAYOI_BMN = N'" & Com06.Com06_ForSql(PI_UpdStruct.YayoiDepartment, False) & "', "      '弥生部門
            SQL += " BUGYO_BMN = '" & Com06.Com06_ForSql(PI_UpdStruct.BugyoDepartment, False) & "', "       '奉行部門
            SQL += " DAIJIN_BMN = '" & Com06.Com06_ForSql(PI_UpdStruct.DAIJIN_BMN, False) & "', "           '大臣部門
            ' An empty UpdatedDate falls back to the server time, the same way as in FncInsert.
            If Not PI_UpdStruct.UpdatedDate = "" Then
                SQL += " MNT_YMD = '" & Com06.Com06_ForSql(PI_UpdStruct.UpdatedDate, False) & "', "         '更新日時
            Else
                SQL += " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"                             '更新日時 (SQLサーバー日付3/21追加)
            End If
            SQL += " INPMAN = '" & Com06.Com06_ForSql(PI_UpdStruct.INPMAN, False) & "', "                   '入力者
            ' The counter is raised in the same statement. For example, a row read at 3 becomes 4,
            ' and a second terminal still holding 3 then gets -100 from FncLockMyRec.
            SQL += " CNTER = (CNTER + 1) "                                                 'カウンタ
            SQL += "WHERE "
            SQL += " BUKA_CD = '" & Com06.Com06_ForSql(PI_UpdStruct.Code, False) & "' AND "
            SQL += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            SQLCom = Database.RunSql(SQL, Hsns)
            Select Case SQLCom
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_UpdStruct.Code & "])"
                    RtCode = -115
                    Exit Try

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "部課マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_UpdStruct.Code & "])"
                    Exit Try
            End Select

            ' Hsns, as filled by RunSql, must be exactly 1. Any other count leaves -255, and the
            ' row is rolled back when this call owns the transaction.
            If Hsns <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_UpdStruct.Code & "])"
                Exit Try
            End If

            'コミット処理
            If PI_CanCommit Then
                Database.Commit()
                bTransStarted = False
            End If

            RtCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If RtCode <> 0 And PI_CanCommit = True And bTransStarted = True Then
                Database.RollBack()
                bTransStarted = False
            End If
        End Try

        Return RtCode
    End Function
#End Region

#Region "部課データ削除処理"
    ''' <summary>
    ''' Deletes one row after FncDeleteCheck finds no referencing data. The reference check runs
    ''' before the transaction begins; FncLockMyRec then locks the row without a counter comparison,
    ''' and the DELETE runs last. Returns 0, -105, the codes from FncLockMyRec, -115 for a lock
    ''' error, or -255.
    ''' </summary>
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean _
                            , ByRef PO_ErrMsg As String) As Integer

        Dim RtCode As Int32 = -255

        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim SQL As String = ""
        Dim bTransStarted As Boolean = False
        Dim Hsns As Integer = 0
        Dim LockRet As Integer = 0
        Try
            PO_ErrMsg = ""

            '削除対象が使用されていないかチェック
            LockRet = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' FncDeleteCheck returns a negative value both when the code is in use and when a
            ' probe fails. Either way the call stops with -255, and the check's message stays in
            ' PO_ErrMsg.
            If LockRet < 0 Then
                Exit Try
            End If
            If LockRet = 15 Then
                '削除対象に指定されたマスタのデータが登録されていない
                RtCode = -105
                Exit Try
            End If

            'トランザクション開始
            If PI_CanCommit Then
                SQLCom = Database.BeginTrans()
                If SQLCom <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTransStarted = True
            End If

            'ロック確認
            LockRet = FncLockMyRec(PI_Cd, PO_ErrMsg)
            ' With no counter passed, FncLockMyRec only locks the row and confirms it exists. A
            ' row already removed by another terminal returns -150.
            If LockRet <> 0 Then
                RtCode = LockRet
                Exit Try
            End If

            '削除処理
            SQL = ""
            ' The DELETE is limited to this company's row with the given code.
            SQL = "DELETE FROM M28_BUKA "
            SQL += "WHERE "
            SQL += " BUKA_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            SQL += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            SQLCom = Database.RunSql(SQL, Hsns)
            Select Case SQLCom
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_Cd & "])"
                    RtCode = -115
                    Exit Try

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "部課マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            'コミット処理
            If PI_CanCommit Then
                Database.Commit()
                bTransStarted = False
            End If

            RtCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' The same three-part condition as in FncInsert decides the rollback.
            If RtCode <> 0 And PI_CanCommit = True And bTransStarted = True Then
                Database.RollBack()
                bTransStarted = False
            End If
        End Try
        Return RtCode
    End Function
#End Region

#Region "更新・削除前の排他ロックと自分自身のロックカウンタ確認"
    ''' <summary>
    ''' Selects CNTER WITH (UPDLOCK) for one code in the current company. Inside a transaction, SQL
    ''' Server keeps that lock until the transaction ends, so other UPDLOCK readers and writers of
    ''' the row wait. Returns 0 when the row is locked and any counter matches, -100 when the
    ''' counter differs, -150 when the row is gone, and -255 for a lock error, any other failure or
    ''' an exception.
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String _
                                     , Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim Ds As DataSet = Nothing
        Dim RtCode As Int32 = -255

        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim Sql As String = ""

        Try
            PO_ErrMsg = ""
            Sql = ""
            Sql = "SELECT CNTER FROM M28_BUKA WITH (UPDLOCK) "
            Sql += "WHERE "
            Sql += " BUKA_CD = '" & Com06.Com06_ForSql(PI_Cd, False) & "' AND "
            Sql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            Ds = New DataSet
            SQLCom = Database.ExecuteAdapter(Sql, Ds, "")

            Select Case SQLCom
                ' A lock error keeps -255 here, which differs from the -115 that callers use for
                ' lock errors raised by RunSql.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_Cd & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    'ロックカウンタが異なっているかチェック
                    If PI_OldCnter <> -1 Then
                        ' For example, if PI_OldCnter is 3 and the stored CNTER is 4, another
                        ' update has been committed since the read, so the call returns -100.
                        If CInt(Ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_Cd & "])"
                            RtCode = -100
                            Exit Try
                        End If
                    End If

                ' Inv means no row matched this code and company, so the row is reported as
                ' deleted with -150.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_Cd & "])"
                    RtCode = -150
                    Exit Try
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(部課マスタ　部課コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            ' Dispose runs here only on success; on an early exit, Finally disposes Ds.
            Ds.Dispose()
            Ds = Nothing

            RtCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtCode
    End Function
#End Region

#Region "部課マスタを使用しているマスタ・データがないかを確認する"
    ''' <summary>
    ''' Probes ten tables, nine transaction headers and the person-in-charge master, for rows of the
    ''' current company that hold this department code. It stops at the first table whose SELECT
    ''' returns Ok, meaning at least one row, and that message names the first such table in list
    ''' order. A result other than Ok or Inv also stops the loop. It returns 0 only when all ten
    ''' probes return Inv; every other outcome returns -255.
    ''' </summary>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String,       '削除データキー
                                   ByRef PO_ErrMsg As String) As Integer     'エラーメッセージ格納

        Dim Ds As DataSet = Nothing
        Dim RtCode As Integer = -255

        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim Sql As String = ""
        Dim DelSyori As New List(Of typDelCheck)
        ' One variable is refilled by SetValue for each table. Because typDelCheck is a Structure,
        ' each List.Add stores a copy, so each entry keeps its own values.
        Dim DelSyoriOne As New typDelCheck

        Try
            PO_ErrMsg = ""

            '使用チェックテーブルリスト作成
            DelSyoriOne.SetValue("D01_MIT_HD", "見積データ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)
            DelSyoriOne.SetValue("D06_JYU_HD", "受注データ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)
            DelSyoriOne.SetValue("D11_URI_HD", "売上データ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)
            DelSyoriOne.SetValue("D21_HTU_HD", "発注データ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)
            DelSyoriOne.SetValue("D31_SIR_HD", "仕入データ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)
            DelSyoriOne.SetValue("D41_NYUSYU_HD", "入出庫データ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)
            DelSyoriOne.SetValue("D61_PRD_HD", "生産データ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)
            DelSyoriOne.SetValue("D71_NYUKN_HD", "入金データ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)
            DelSyoriOne.SetValue("D81_SHA_HD", "支払データ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)
            DelSyoriOne.SetValue("M29_TANTO", "担当者マスタ", "BUKA_CD")
            DelSyori.Add(DelSyoriOne)

            For i As Integer = 0 To DelSyori.Count - 1
                Sql = ""
                ' Each probe selects only the key column, because only whether rows exist matters.
                Sql = "SELECT " & DelSyori(i).ColNm & " " _
                    & "FROM " & DelSyori(i).TableName & " " _
                    & "WHERE " & DelSyori(i).ColNm & " = '" & Com06.Com06_ForSql(PI_DelCd, False) & "' "
                Sql += " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "

                Ds = New DataSet
                SQLCom = Database.ExecuteAdapter(Sql, Ds, "")
                ' Ok is taken to mean at least one referencing row exists, and the code is
                ' reported as in use.
                If SQLCom = Com01Def.Com01Err.Ok Then
                    '部課コードが使用されている
                    PO_ErrMsg = "この部課は使用されているため削除できません(" _
                              & DelSyori(i).TableLabel & "　部課コード[" & PI_DelCd & "])"
                    Exit Try

                ElseIf SQLCom <> Com01Def.Com01Err.Inv Then
                    '異常終了
                    PO_ErrMsg = DelSyori(i).TableLabel & "での使用チェックに失敗しました" _
                              & "(部課コード[" & PI_DelCd & "])"
                    Exit Try
                End If
                Ds.Dispose()
            Next

            '使用されていない
            RtCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return RtCode

    End Function
#End Region

#Region "弥生部門重複チェック"
    ''' <summary>
    ''' Checks that the YAYOI_BMN value PI_Bmn is not already used by another department of the same
    ''' company. First it reads this department's stored value: if the trimmed values are equal, it
    ''' returns 0 without searching. For a new code (Inv) or a changed value, it looks for another
    ''' department with that value. A match returns -100 and fills PO_SiyoBukaCdRm; no match returns
    ''' 0; failures return -255.
    ''' </summary>
    Public Function FncCheckYayoiBmn(ByRef PI_BukaCd As String, ByRef PI_Bmn As String _
                              , ByRef PO_SiyoBukaCdRm As String _
                              , ByRef PO_ErrMsg As String) As Integer

        Dim Ds As DataSet = Nothing
        Dim RtCode As Integer = -255
        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim Sql As String = ""

        Try
            PO_SiyoBukaCdRm = ""
            PO_ErrMsg = ""

            '登録前の値取得
            Sql = ""
            ' Reads the value saved before this edit, so a value left unchanged is accepted
            ' without a duplicate search.
            Sql += "SELECT YAYOI_BMN FROM M28_BUKA WHERE "
            Sql += " BUKA_CD = '" & Com06.Com06_ForSql(PI_BukaCd, False) & "' AND "
            Sql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            Ds = New DataSet
            SQLCom = Database.ExecuteAdapter(Sql, Ds, "")

            Select Case SQLCom
                Case Com01Def.Com01Err.Ok
                    ' Both sides are trimmed here. For example, a stored "A1" and an input " A1 "
                    ' count as equal and return 0.
                    If PI_Bmn.Trim = CStr(Ds.Tables(0).Rows(0).Item("YAYOI_BMN")).Trim Then
                        RtCode = 0
                        Exit Try
                    End If
                ' Inv means the code is not stored yet, as for a new department, so the duplicate
                ' search below still runs.
                Case Com01Def.Com01Err.Inv
                'データは存在しない
                Case Else
                    '異常終了
                    PO_ErrMsg = "弥生部門の登録前の値取得に失敗しました"
                    Exit Try
            End Select
            Ds.Dispose()

            '入力された弥生部門と一致する弥生部門を持つ部課があるか検索
            Sql = ""
            Sql += "SELECT"
            Sql += " BUKA_CD, BUKA_RM "
            Sql += "FROM "
            Sql += " M28_BUKA "
            Sql += "WHERE "
            Sql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' AND "
            ' The department's own row is left out, so it never counts as its own duplicate.
            ' PI_Bmn is used untrimmed here, and an empty PI_Bmn matches other departments whose
            ' value is ''.
            Sql += " BUKA_CD <> '" & Com06.Com06_ForSql(PI_BukaCd, False) & "' AND "
            Sql += " YAYOI_BMN = '" & Com06.Com06_ForSql(PI_Bmn, False) & "' "
            ' With several matches, the lowest BUKA_CD is the one reported.
            Sql += "ORDER BY BUKA_CD "

            Ds = New DataSet
            SQLCom = Database.ExecuteAdapter(Sql, Ds, "")

            Select Case SQLCom
                Case Com01Def.Com01Err.Ok
                    ' For example, a match with code "005" gives "005 : " followed by that row's
                    ' BUKA_RM.
                    PO_SiyoBukaCdRm = CStr(Ds.Tables(0).Rows(0).Item("BUKA_CD")) & " : " & CStr(Ds.Tables(0).Rows(0).Item("BUKA_RM"))
                    RtCode = -100
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    'データは存在しない
                    RtCode = 0
                Case Else
                    '異常終了
                    PO_ErrMsg = "弥生部門の重複データ取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtCode
    End Function
#End Region

#Region "奉行部門重複チェック"
    ''' <summary>
    ''' Applies the same two-step check as FncCheckYayoiBmn to BUGYO_BMN. An unchanged trimmed value
    ''' returns 0 at once; otherwise other departments of the company are searched. The first match
    ''' by code returns -100 with "code : short name", no match returns 0, and failures return -255.
    ''' </summary>
    Public Function FncCheckBugyoBmn(ByRef PI_BukaCd As String, ByRef PI_Bmn As String _
                              , ByRef PO_SiyoBukaCdRm As String _
                              , ByRef PO_ErrMsg As String) As Integer

        Dim Ds As DataSet = Nothing
        Dim RtCode As Integer = -255
        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim Sql As String = ""

        Try
            PO_SiyoBukaCdRm = ""
            PO_ErrMsg = ""

            '登録前の値取得
            Sql = ""
            Sql += "SELECT BUGYO_BMN FROM M28_BUKA WHERE "
            Sql += " BUKA_CD = '" & Com06.Com06_ForSql(PI_BukaCd, False) & "' AND "
            Sql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            Ds = New DataSet
            SQLCom = Database.ExecuteAdapter(Sql, Ds, "")

            Select Case SQLCom
                Case Com01Def.Com01Err.Ok
                    ' A trimmed input equal to the stored BUGYO_BMN skips the duplicate search.
                    If PI_Bmn.Trim = CStr(Ds.Tables(0).Rows(0).Item("BUGYO_BMN")).Trim Then
                        RtCode = 0
                        Exit Try
                    End If
                Case Com01Def.Com01Err.Inv
                'データは存在しない
                Case Else
                    '異常終了
                    PO_ErrMsg = "奉行部門の登録前の値取得に失敗しました"
                    Exit Try
            End Select
            Ds.Dispose()

            '入力された奉行部門と一致する奉行部門を持つ部課があるか検索
            Sql = ""
            Sql += "SELECT"
            Sql += " BUKA_CD, BUKA_RM "
            Sql += "FROM "
            Sql += " M28_BUKA "
            Sql += "WHERE "
            Sql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' AND "
            ' The current department is excluded. PI_Bmn is compared untrimmed in this query.
            Sql += " BUKA_CD <> '" & Com06.Com06_ForSql(PI_BukaCd, False) & "' AND "
            Sql += " BUGYO_BMN = '" & Com06.Com06_ForSql(PI_Bmn, False) & "' "
            Sql += "ORDER BY BUKA_CD "

            Ds = New DataSet
            SQLCom = Database.ExecuteAdapter(Sql, Ds, "")

            Select Case SQLCom
                Case Com01Def.Com01Err.Ok
                    PO_SiyoBukaCdRm = CStr(Ds.Tables(0).Rows(0).Item("BUKA_CD")) & " : " & CStr(Ds.Tables(0).Rows(0).Item("BUKA_RM"))
                    RtCode = -100
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    'データは存在しない
                    RtCode = 0
                Case Else
                    '異常終了
                    PO_ErrMsg = "奉行部門の重複データ取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtCode
    End Function
#End Region

#Region "大臣部門重複チェック"
    ''' <summary>
    ''' Applies the same two-step check to DAIJIN_BMN. An unchanged trimmed value returns 0;
    ''' otherwise other departments of the company are searched. The first match in BUKA_CD order
    ''' gives -100 and fills PO_SiyoBukaCdRm, no match gives 0, and failures give -255.
    ''' </summary>
    Public Function FncCheckDaijinBmn(ByRef PI_BukaCd As String, ByRef PI_Bmn As String _
                              , ByRef PO_SiyoBukaCdRm As String _
                              , ByRef PO_ErrMsg As String) As Integer

        Dim Ds As DataSet = Nothing
        Dim RtCode As Integer = -255
        Dim SQLCom As Com01Def.Com01Err = Com01Def.Com01Err.Ok
        Dim Sql As String = ""

        Try
            PO_SiyoBukaCdRm = ""
            PO_ErrMsg = ""

            '登録前の値取得
            Sql = ""
            Sql += "SELECT DAIJIN_BMN FROM M28_BUKA WHERE "
            Sql += " BUKA_CD = '" & Com06.Com06_ForSql(PI_BukaCd, False) & "' AND "
            Sql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            Ds = New DataSet
            SQLCom = Database.ExecuteAdapter(Sql, Ds, "")

            Select Case SQLCom
                Case Com01Def.Com01Err.Ok
                    ' An unchanged value is accepted here even if another department already holds
                    ' the same DAIJIN_BMN.
                    If PI_Bmn.Trim = CStr(Ds.Tables(0).Rows(0).Item("DAIJIN_BMN")).Trim Then
                        RtCode = 0
                        Exit Try
                    End If
                Case Com01Def.Com01Err.Inv
                'データは存在しない
                Case Else
                    '異常終了
                    PO_ErrMsg = "大臣部門の登録前の値取得に失敗しました"
                    Exit Try
            End Select
            Ds.Dispose()

            '入力された大臣部門と一致する大臣部門を持つ部課があるか検索
            Sql = ""
            Sql += "SELECT"
            Sql += " BUKA_CD, BUKA_RM "
            Sql += "FROM "
            Sql += " M28_BUKA "
            Sql += "WHERE "
            Sql += " KAISYA_CD = '" & FK01.gstrKaiCd & "' AND "
            ' The current department's own row is excluded, and PI_Bmn is used untrimmed.
            Sql += " BUKA_CD <> '" & Com06.Com06_ForSql(PI_BukaCd, False) & "' AND "
            Sql += " DAIJIN_BMN = '" & Com06.Com06_ForSql(PI_Bmn, False) & "' "
            Sql += "ORDER BY BUKA_CD "

            Ds = New DataSet
            SQLCom = Database.ExecuteAdapter(Sql, Ds, "")

            Select Case SQLCom
                Case Com01Def.Com01Err.Ok
                    ' Only the first row is reported, even when several departments share the
                    ' value.
                    PO_SiyoBukaCdRm = CStr(Ds.Tables(0).Rows(0).Item("BUKA_CD")) & " : " & CStr(Ds.Tables(0).Rows(0).Item("BUKA_RM"))
                    RtCode = -100
                    Exit Try
                Case Com01Def.Com01Err.Inv
                    'データは存在しない
                    RtCode = 0
                Case Else
                    '異常終了
                    PO_ErrMsg = "大臣部門の重複データ取得に失敗しました"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Ds IsNot Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return RtCode
    End Function
#End Region

End Class
