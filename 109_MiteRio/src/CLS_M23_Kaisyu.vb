' Reads, adds, updates and deletes the collection/payment method master table M23_KAISYU for the
' current company code gstrKaiCd, one method code at a time, where each code owns several lines
' numbered by LINE_NO. Every query and transaction call goes through the Com01 instance passed to
' the constructor. The read methods share one SELECT builder and copy rows into gtypKaisyu
' structures. The write methods each open and close their own transaction only when PI_CanCommit
' is True; otherwise they run inside the caller's transaction. Updates and deletes first take
' update locks through FncLockMyRec, which also compares the caller's CNTER with the stored one.
' Deletes first run FncDeleteCheck to refuse codes still referenced by customer or supplier
' records.
Imports FKCom
Imports GrapeCity.Win.Editors
Imports System.Text

Public Class CLS_M23_Kaisyu
    Private Const C_CLASS_NAME As String = "CLS_M23_Kaisyu"
    ''' <summary>
    ''' Database access object; every SELECT, INSERT, UPDATE, DELETE, BeginTrans, Commit and
    ''' RollBack in this class goes through it. It is set once by the constructor.
    ''' </summary>
    Public m_Com01 As Com01 'Com01クラスインスタンス

    ''' <summary>
    ''' One line of a method code as read from M23_KAISYU, plus INPMAN_RM joined from M29_TANTO.
    ''' Because it is a structure, assigning it or adding it to a list stores a copy.
    ''' </summary>
    Public Structure gtypKaisyu
        Dim KAISYU_CD As String                     '回収方法コード
        Dim KAISYU_NM As String                     '回収方法名
        Dim LINE_NO As Integer                      '行番号
        Dim MIN_KIN As Decimal                      '下限金額
        Dim MAX_KIN As Decimal                      '上限金額
        Dim KAISYU_MON_1 As Integer                 '回収月１
        Dim KAISYU_DAY_1 As Integer                 '回収日１
        Dim KAISYU_SYU_FL_1 As FKDef.genmKaisyuSyuFl    '回収日種類フラグ１
        Dim HAIBUN_HOU_FL As FKDef.genmHaibunHouFl  '端数処理方法フラグ
        Dim KIJUN_KIN As Decimal                    '基準金額
        Dim HAIBUN_RITU As Integer                  '配分率
        Dim KAISYU_MON_2 As Integer                 '回収月２
        Dim KAISYU_DAY_2 As Integer                 '回収日２
        Dim KAISYU_SYU_FL_2 As FKDef.genmKaisyuSyuFl    '回収日種類フラグ２
        Dim TRK_YMD As String                       '登録日時
        Dim MNT_YMD As String                       '最終更新日時
        Dim INPMAN As String                        '入力者コード
        Dim INPMAN_RM As String                     '入力者略称
        ''' <summary>
        ''' Row counter read back on load. FncUpdate writes it back as CNTER + 1, and FncLockMyRec
        ''' compares it with the stored value, where -1 means the comparison is skipped.
        ''' </summary>
        Dim CNTER As Integer                        'カウンタ
        Dim KousinSiji As MstDef.defKousin          '更新指示（0:そのまま 1:更新 or 追加 2:削除）
        ''' <summary>
        ''' Resets every field to an empty, zero or "Nasi" value, and sets CNTER to -1 so an
        ''' unloaded structure never passes a counter comparison by accident.
        ''' </summary>
        Sub Initialize()
            KAISYU_CD = ""
            KAISYU_NM = ""
            LINE_NO = 0
            MIN_KIN = 0
            MAX_KIN = 0
            KAISYU_MON_1 = 0
            KAISYU_DAY_1 = 0
            KAISYU_SYU_FL_1 = FKDef.genmKaisyuSyuFl.Nasi
            HAIBUN_HOU_FL = FKDef.genmHaibunHouFl.Nasi
            KIJUN_KIN = 0
            HAIBUN_RITU = 0
            KAISYU_MON_2 = 0
            KAISYU_DAY_2 = 0
            KAISYU_SYU_FL_2 = FKDef.genmKaisyuSyuFl.Nasi
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure

    ''' <summary>
    ''' Requires a non-Nothing Com01; otherwise it throws at once, so no other method has to check
    ''' m_Com01.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M23_Kaisyu初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

    ''' <summary>
    ''' Replaces the contents of PO_DataList with the matching rows, ordered by code then line.
    ''' Returns C_NORMAL with rows, C_NOTHING when the adapter reports Inv, and C_ERROR with
    ''' PO_ErrMsg set on failure. Pass an empty code to read all codes, and 0 to apply no amount
    ''' filter.
    ''' </summary>
    Public Function GetKaisyu(ByRef PO_DataList As List(Of gtypKaisyu), ByRef PO_ErrMsg As String, Optional ByVal PI_KaisyuCd As String = "", Optional ByVal PI_SiteiKin As Decimal = 0) As Integer

        Dim Ret As Com01Def.Com01Err
        Dim SQL As New StringBuilder
        Dim ds As DataSet = Nothing
        Dim pKaisyu As gtypKaisyu

        ' A single structure is reused for every row. This works because SetToStruct
        ' re-initialises it and List.Add stores a copy.
        pKaisyu = New gtypKaisyu
        GetKaisyu = C_ERROR

        Try
            PO_ErrMsg = ""

            If PO_DataList Is Nothing Then
                PO_ErrMsg = "回収・支払方法データを設定するリストがNothingです"
                Exit Function
            End If
            ' The caller's list is cleared before the query, so on any later failure it is left
            ' empty rather than partly filled.
            PO_DataList.Clear()

            SQL.Length = 0
            'SQL文の作成()
            SQL.Append(FncMakeSqlRead(PI_KaisyuCd.Trim, PI_SiteiKin))

            '    ExecuteAdapterでDataSetオブジェクトにSelect結果を取得()
            ds = New DataSet
            ' An empty third argument is passed for the table name. The rows are read from
            ' Tables(0) below.
            Ret = m_Com01.ExecuteAdapter(SQL.ToString(), ds, "")
            If Ret < 0 Then
                PO_ErrMsg = "回収・支払方法マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf Ret = Com01Def.Com01Err.Inv Then
                GetKaisyu = C_NOTHING
                ds.Dispose()
                ds = Nothing
                Exit Function
            End If

            For iRow As Integer = 0 To ds.Tables(0).Rows.Count - 1
                '   DB項目をデータセットへ格納()
                Dim dr As DataRow = ds.Tables(0).Rows(iRow)
                SetToStruct(dr, pKaisyu)
                PO_DataList.Add(pKaisyu)
            Next
            ds.Dispose()
            ds = Nothing
            GetKaisyu = C_NORMAL

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message carries the
            ' exception text followed by the class and method name. The same pattern is used in
            ' every Catch below.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' The Finally block disposes the DataSet on early exits and on exceptions. The normal
            ' paths already set ds to Nothing, so it is not disposed twice.
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Copies one result row into PO_Struct through implicit Object conversions. A DBNull in any of
    ''' these columns makes the conversion throw, which the calling method's Catch turns into
    ''' PO_ErrMsg.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypKaisyu)

        ' Initialize runs first, so fields not listed below, such as KousinSiji, never carry
        ' values over from a previous row.
        PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.KAISYU_CD = .Item("KAISYU_CD")                            '回収方法コード
            PO_Struct.KAISYU_NM = .Item("KAISYU_NM")                            '名称
            PO_Struct.LINE_NO = .Item("LINE_NO")                                '行番号
            PO_Struct.MIN_KIN = .Item("MIN_KIN")                                '下限金額
            PO_Struct.MAX_KIN = .Item("MAX_KIN")                                '上限金額
            PO_Struct.KAISYU_MON_1 = .Item("KAISYU_MON_1")                      '回収月１
            PO_Struct.KAISYU_DAY_1 = .Item("KAISYU_DAY_1")                      '回収日１
            PO_Struct.KAISYU_SYU_FL_1 = .Item("KAISYU_SYU_FL_1")                '回収日種類フラグ１
            PO_Struct.HAIBUN_HOU_FL = .Item("HAIBUN_HOU_FL")                    '端数処理方法フラグ
            PO_Struct.KIJUN_KIN = .Item("KIJUN_KIN")                            '基準金額
            PO_Struct.HAIBUN_RITU = .Item("HAIBUN_RITU")                        '配分率
            PO_Struct.KAISYU_MON_2 = .Item("KAISYU_MON_2")                      '回収月２
            PO_Struct.KAISYU_DAY_2 = .Item("KAISYU_DAY_2")                      '回収日２
            PO_Struct.KAISYU_SYU_FL_2 = .Item("KAISYU_SYU_FL_2")                '回収日種類フラグ２
            ' The dates are stored as invariant "yyyy/MM/dd HH:mm:ss" text, for example 2020/04/01
            ' 09:05:00. FncInsert and FncUpdate write these strings back as SQL literals when they
            ' are non-empty.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)             '登録日時
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)             '最終更新日時
            PO_Struct.INPMAN = .Item("INPMAN")                                  '入力者コード
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")                            '入力者略称
            PO_Struct.CNTER = .Item("CNTER")                                    'カウンタ
        End With
    End Sub

    ''' <summary>
    ''' Same query as the list overload, but it fills the caller's DataSet under the table name
    ''' PI_TableNm. The caller owns that DataSet; it is neither cleared nor disposed here.
    ''' </summary>
    Public Function GetKaisyu(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String, Optional ByVal PI_KaisyuCd As String = "", Optional ByVal PI_SiteiKin As Decimal = 0) As Integer
        Dim SQL As New StringBuilder

        Dim Ret As Com01Def.Com01Err

        GetKaisyu = C_ERROR

        Try
            PO_ErrMsg = ""

            If PO_Ds Is Nothing Then
                PO_ErrMsg = "回収・支払方法データを設定するDataSetがNothingです"
                Exit Function
            End If

            SQL.Length = 0
            'SQL文の作成()
            SQL.Append(FncMakeSqlRead(PI_KaisyuCd.Trim, PI_SiteiKin))


            '    ExecuteAdapterでDataSetオブジェクトにSelect結果を取得()
            Ret = m_Com01.ExecuteAdapter(SQL.ToString, PO_Ds, PI_TableNm)
            If Ret < 0 Then
                PO_ErrMsg = "回収・支払方法マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf Ret = Com01Def.Com01Err.Inv Then
                GetKaisyu = C_NOTHING
                Exit Function
            End If

            GetKaisyu = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Builds the SELECT used by all read methods. Each optional condition ends in "AND", so the
    ''' closing company-code condition always completes the WHERE clause. For example, code "A1" and
    ''' amount 5000 give KAISYU_CD = 'A1' AND MIN_KIN &lt;= 5000 AND 5000 &lt;= KS.MAX_KIN AND
    ''' KAISYA_CD = the company code.
    ''' </summary>
    Private Function FncMakeSqlRead(ByVal PI_KaisyuCd As String, ByVal PI_SiteiKin As Decimal) As String
        Dim SQL As New StringBuilder
        SQL.Length = 0

        SQL.AppendLine("SELECT KS.*, ")
        SQL.AppendLine(" IsNull(TN.TAN_RM, '') AS INPMAN_RM ")
        SQL.AppendLine("FROM ")
        SQL.AppendLine(" M23_KAISYU AS KS ")
        ' The LEFT JOIN keeps lines whose INPMAN has no staff record; IsNull then makes INPMAN_RM
        ' an empty string instead of NULL.
        SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        SQL.AppendLine(" KS.INPMAN = TN.TAN_CD AND KS.KAISYA_CD = TN.KAISYA_CD ")
        SQL.AppendLine("WHERE ")

        ' An empty code leaves out the code filter, so every method code of the company is
        ' returned.
        If PI_KaisyuCd <> "" Then
            SQL.AppendLine(" KS.KAISYU_CD = '" & Com06_ForSql(PI_KaisyuCd, False) & "' AND ")
        End If

        ' An amount of 0 means no amount filter. Any other amount keeps only lines whose MIN_KIN
        ' to MAX_KIN range includes it, both ends inclusive.
        If PI_SiteiKin <> 0 Then
            SQL.AppendLine(" KS.MIN_KIN <= " & PI_SiteiKin & " AND " & PI_SiteiKin & " <= KS.MAX_KIN AND ")
        End If

        SQL.AppendLine(" KS.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Ordering by code then line puts each code's lines together in ascending LINE_NO.
        ' GetOneKaisyu relies on this order when it takes the first row.
        SQL.AppendLine(" ORDER BY KS.KAISYU_CD, KS.LINE_NO ")

        FncMakeSqlRead = SQL.ToString()

    End Function

    ''' <summary>
    ''' Loads one line into PO_Data. Returns C_NOTHING when the adapter reports Inv; PO_Data is
    ''' initialised first, so it is then left in its empty state with CNTER -1.
    ''' </summary>
    Public Function GetOneKaisyu(ByVal PI_Cd As String, ByVal PI_SiteiKin As Decimal, ByRef PO_Data As gtypKaisyu, ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Com01Def.Com01Err
        Dim SQL As New StringBuilder
        Dim ds As DataSet = Nothing

        GetOneKaisyu = C_ERROR

        Try
            PO_ErrMsg = ""
            PO_Data.Initialize()

            'SQL文の作成()
            SQL.Length = 0
            ' Unlike the GetKaisyu overloads, PI_Cd is passed without Trim.
            SQL.Append(FncMakeSqlRead(PI_Cd, PI_SiteiKin))

            ds = New DataSet
            'ExecuteAdapterでDataSetオブジェクトにSelect結果を取得()
            Ret = m_Com01.ExecuteAdapter(SQL.ToString(), ds, "")
            If Ret < 0 Then
                PO_ErrMsg = "回収方法マスタの読み込みに失敗しました。"
                Exit Function
            ElseIf Ret = Com01Def.Com01Err.Inv Then
                GetOneKaisyu = C_NOTHING
                ds.Dispose()
                ds = Nothing
                Exit Function
            End If

            '   DB項目をデータセットへ格納()
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            SetToStruct(dr, PO_Data)

            ds.Dispose()
            ds = Nothing

            GetOneKaisyu = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Inserts one line for the current company. The returned code tells the cases apart:
    ''' C_DBDOUBLE for a duplicate key, C_LOCK for a lock conflict, C_ERROR for other failures, and
    ''' C_NORMAL on success. FncUpdate calls it with PI_CanCommit False so the insert joins its open
    ''' transaction.
    ''' </summary>
    Public Function FncInsert(ByRef PI_AddStruct As gtypKaisyu, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Com01Def.Com01Err
        Dim FLG_BEGIN_TRAN As Boolean = False
        Dim SQL As New StringBuilder

        FncInsert = C_ERROR
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("INSERT INTO M23_KAISYU (")
            SQL.AppendLine(" KAISYA_CD, ")
            SQL.AppendLine(" KAISYU_CD, ")
            SQL.AppendLine(" KAISYU_NM, ")
            SQL.AppendLine(" LINE_NO, ")
            SQL.AppendLine(" MIN_KIN, ")
            SQL.AppendLine(" MAX_KIN, ")
            SQL.AppendLine(" KAISYU_MON_1, ")
            SQL.AppendLine(" KAISYU_DAY_1, ")
            SQL.AppendLine(" KAISYU_SYU_FL_1, ")
            SQL.AppendLine(" HAIBUN_HOU_FL, ")
            SQL.AppendLine(" KIJUN_KIN, ")
            SQL.AppendLine(" HAIBUN_RITU, ")
            SQL.AppendLine(" KAISYU_MON_2, ")
            SQL.AppendLine(" KAISYU_DAY_2, ")
            SQL.AppendLine(" KAISYU_SYU_FL_2, ")
            SQL.AppendLine(" TRK_YMD, ")
            SQL.AppendLine(" MNT_YMD, ")
            SQL.AppendLine(" INPMAN, ")
            SQL.AppendLine(" CNTER ")
            SQL.AppendLine(") VALUES (")
            ' Company code comes from gstrKaiCd, never from the structure, so a line is always
            ' added under the current company.
            SQL.AppendLine("'" & gstrKaiCd & "', ")
            SQL.AppendLine("'" & Com06_ForSql(PI_AddStruct.KAISYU_CD, False) & "', ")
            ' The N prefix makes the name a Unicode string literal in SQL Server, so the Japanese
            ' text is kept intact.
            SQL.AppendLine("N'" & Com06_ForSql(PI_AddStruct.KAISYU_NM, False) & "', ")
            SQL.AppendLine("" & PI_AddStruct.LINE_NO & ", ")
            SQL.AppendLine("" & PI_AddStruct.MIN_KIN & ", ")
            SQL.AppendLine("" & PI_AddStruct.MAX_KIN & ", ")
            SQL.AppendLine("" & PI_AddStruct.KAISYU_MON_1 & ", ")
            SQL.AppendLine("" & PI_AddStruct.KAISYU_DAY_1 & ", ")
            SQL.AppendLine("" & CInt(PI_AddStruct.KAISYU_SYU_FL_1) & ", ")
            SQL.AppendLine("" & CInt(PI_AddStruct.HAIBUN_HOU_FL) & ", ")
            SQL.AppendLine("" & PI_AddStruct.KIJUN_KIN & ", ")
            SQL.AppendLine("" & PI_AddStruct.HAIBUN_RITU & ", ")
            SQL.AppendLine("" & PI_AddStruct.KAISYU_MON_2 & ", ")
            SQL.AppendLine("" & PI_AddStruct.KAISYU_DAY_2 & ", ")
            SQL.AppendLine("" & CInt(PI_AddStruct.KAISYU_SYU_FL_2) & ", ")
            ' Empty timestamps are replaced with the server time from gcnnMain; a loaded structure
            ' keeps its formatted dates.
            If PI_AddStruct.TRK_YMD <> "" Then
                SQL.AppendLine("'" & Com06_ForSql(PI_AddStruct.TRK_YMD, False) & "', ")
            Else
                SQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "', ")
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                SQL.AppendLine("'" & Com06_ForSql(PI_AddStruct.MNT_YMD, False) & "', ")
            Else
                SQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "', ")
            End If
            SQL.AppendLine("'" & Com06_ForSql(PI_AddStruct.INPMAN, False) & "', ")
            ' A new line always starts with CNTER 0, whatever the structure holds.
            SQL.AppendLine("0 ")
            SQL.AppendLine(") ")

            ' The transaction begins only after the SQL text is fully built, so failures while
            ' building it never need a rollback.
            If PI_CanCommit = True Then
                Ret = m_Com01.BeginTrans
                If Ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                FLG_BEGIN_TRAN = True
            End If

            '	SQL文(INSERT文)の実行()
            Dim intUpdRow As Integer = 0
            Ret = m_Com01.RunSql(SQL.ToString, intUpdRow)
            Select Case Ret

                ' Each failure case leaves FncInsert not equal to C_NORMAL. The Finally block then
                ' rolls back if this method opened the transaction.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_AddStruct.KAISYU_CD & "])"
                    FncInsert = C_DBDOUBLE
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_AddStruct.KAISYU_CD & "])"
                    FncInsert = C_LOCK
                    Exit Function

                Case Com01Def.Com01Err.Ok

                ' Any other result, including ones this Select does not name, keeps C_ERROR and
                ' reports a generic failure.
                Case Else
                    PO_ErrMsg = "回収方法マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_AddStruct.KAISYU_CD & "])"
                    Exit Function

            End Select

            'トランザクション終了()
            If PI_CanCommit = True Then
                Call m_Com01.Commit()
                FLG_BEGIN_TRAN = False
            End If

            FncInsert = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'トランザクションが継続中なら、RollBack
            If FncInsert <> C_NORMAL And PI_CanCommit = True And FLG_BEGIN_TRAN Then
                ' Rolls back only a transaction this call opened itself. Inside a caller's
                ' transaction, rollback is left to the caller.
                Call m_Com01.RollBack()
                FLG_BEGIN_TRAN = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rewrites all lines of one method code from PI_UpdList. The list must be ordered by LINE_NO,
    ''' with the last entry holding the highest line to keep. The steps are: check that all entries
    ''' share one code; open a transaction; lock and check the counter; delete lines above the last
    ''' entry; then update each entry, inserting it if no row matched.
    ''' </summary>
    Public Function FncUpdate(ByRef PI_UpdList As List(Of gtypKaisyu), ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim intUpdRow As Integer
        Dim Ret As Com01Def.Com01Err
        Dim FLG_BEGIN_TRAN As Boolean = False
        Dim SQL As New StringBuilder
        Dim iRet As Integer
        Dim DelRow As Integer
        Dim UpdRow As Integer

        FncUpdate = C_ERROR
        Try
            PO_ErrMsg = ""
            ' An empty list is rejected before any database access, because PI_UpdList(0) is read
            ' later.
            If PI_UpdList.Count = 0 Then
                PO_ErrMsg = "更新データが指定されていません"
                Exit Function
            End If

            ' Compares each entry with its neighbour, so one differing code anywhere in the list
            ' fails the call before any transaction starts.
            For DelRow = 1 To PI_UpdList.Count - 1
                If PI_UpdList(DelRow - 1).KAISYU_CD <> PI_UpdList(DelRow).KAISYU_CD Then
                    PO_ErrMsg = "リスト内に異なる回収方法コードが指定されています"
                    Exit Function
                End If
            Next DelRow

            ' The lock must be taken inside the transaction, because the update locks from
            ' FncLockMyRec last only until the transaction ends.
            If PI_CanCommit = True Then
                Ret = m_Com01.BeginTrans
                If Ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                FLG_BEGIN_TRAN = True
            End If

            '更新ロック共通メソッド
            iRet = FncLockMyRec(PI_UpdList(0).KAISYU_CD, PO_ErrMsg, PI_UpdList(0).CNTER)
            ' The counter checked is the first list entry's CNTER against the stored line with the
            ' lowest LINE_NO. A mismatch returns -100, and a code with no rows returns -150.
            If iRet <> C_NORMAL Then
                FncUpdate = iRet
                Exit Function
            End If

            SQL.Length = 0
            SQL.AppendLine("DELETE FROM M23_KAISYU ")
            SQL.AppendLine(" WHERE ")
            ' The threshold uses the last entry's LINE_NO, so an unsorted list could delete lines
            ' that the loop below then re-inserts or misses.
            SQL.AppendLine(" LINE_NO > " & PI_UpdList(PI_UpdList.Count - 1).LINE_NO & " AND ")
            SQL.AppendLine(" KAISYU_CD = '" & Com06_ForSql(PI_UpdList(PI_UpdList.Count - 1).KAISYU_CD, False) & "' AND ")
            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            '---- 回収・支払方法マスタ 
            Ret = m_Com01.RunSql(SQL.ToString(), intUpdRow)

            If Ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。（不要行削除）"
                PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_UpdList(0).KAISYU_CD & "])"
                FncUpdate = C_LOCK
                Exit Function
            ElseIf Ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "回収・支払方法マスタの更新に失敗しました。（不要行削除）"
                PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_UpdList(0).KAISYU_CD & "])"
                Exit Function
            End If

            ' Each line is matched by code, line number and company. Every column except the key
            ' and TRK_YMD is overwritten from the list entry.
            For UpdRow = 0 To PI_UpdList.Count - 1
                SQL.Length = 0
                SQL.AppendLine("UPDATE M23_KAISYU SET ")
                SQL.AppendLine(" KAISYU_NM = N'" & Com06_ForSql(PI_UpdList(UpdRow).KAISYU_NM, False) & "', ")
                SQL.AppendLine(" MIN_KIN = " & PI_UpdList(UpdRow).MIN_KIN & ", ")
                SQL.AppendLine(" MAX_KIN = " & PI_UpdList(UpdRow).MAX_KIN & ", ")
                SQL.AppendLine(" KAISYU_MON_1 = " & PI_UpdList(UpdRow).KAISYU_MON_1 & ", ")
                SQL.AppendLine(" KAISYU_DAY_1 = " & PI_UpdList(UpdRow).KAISYU_DAY_1 & ", ")
                SQL.AppendLine(" KAISYU_SYU_FL_1 = " & CInt(PI_UpdList(UpdRow).KAISYU_SYU_FL_1) & ", ")
                SQL.AppendLine(" HAIBUN_HOU_FL = " & CInt(PI_UpdList(UpdRow).HAIBUN_HOU_FL) & ", ")
                SQL.AppendLine(" KIJUN_KIN = " & PI_UpdList(UpdRow).KIJUN_KIN & ", ")
                SQL.AppendLine(" HAIBUN_RITU = " & PI_UpdList(UpdRow).HAIBUN_RITU & ", ")
                SQL.AppendLine(" KAISYU_MON_2 = " & PI_UpdList(UpdRow).KAISYU_MON_2 & ", ")
                SQL.AppendLine(" KAISYU_DAY_2 = " & PI_UpdList(UpdRow).KAISYU_DAY_2 & ", ")
                SQL.AppendLine(" KAISYU_SYU_FL_2 = " & CInt(PI_UpdList(UpdRow).KAISYU_SYU_FL_2) & ", ")
                If PI_UpdList(UpdRow).MNT_YMD <> "" Then
                    SQL.AppendLine(" MNT_YMD = '" & Com06_ForSql(PI_UpdList(UpdRow).MNT_YMD, False) & "', ")
                Else
                    SQL.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', ")
                End If
                SQL.AppendLine(" INPMAN = '" & Com06_ForSql(PI_UpdList(UpdRow).INPMAN, False) & "', ")
                ' The stored counter becomes the entry's loaded CNTER plus one, so another session
                ' still holding the old value fails its own counter check. For example, loaded 3
                ' becomes 4.
                SQL.AppendLine(" CNTER = " & PI_UpdList(UpdRow).CNTER + 1 & " ")
                SQL.AppendLine("WHERE ")
                SQL.AppendLine(" KAISYU_CD = '" & Com06_ForSql(PI_UpdList(UpdRow).KAISYU_CD, False) & "' AND ")
                SQL.AppendLine(" LINE_NO = " & PI_UpdList(UpdRow).LINE_NO & " AND ")
                SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

                Ret = m_Com01.RunSql(SQL.ToString(), intUpdRow)
                If Ret = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_UpdList(UpdRow).KAISYU_CD & "]　行No[" & PI_UpdList(UpdRow).LINE_NO & "])"
                    FncUpdate = C_LOCK
                    Exit Function
                ElseIf Ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "回収・支払方法マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_UpdList(UpdRow).KAISYU_CD & "]　行No[" & PI_UpdList(UpdRow).LINE_NO & "])"
                    Exit Function
                ElseIf intUpdRow = 0 Then
                    ' A failed insert leaves FncUpdate at C_ERROR, so the whole update, including
                    ' the earlier deletes, is rolled back in Finally.
                    iRet = FncInsert(PI_UpdList(UpdRow), False, PO_ErrMsg)
                    If iRet < C_NORMAL Then
                        Exit Function
                    End If
                End If
            Next UpdRow

            ' Commit happens only after every line succeeded; a failure at any line leaves nothing
            ' written when this method owns the transaction.
            If PI_CanCommit = True Then
                Call m_Com01.Commit()
                FLG_BEGIN_TRAN = False
            End If

            FncUpdate = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'トランザクションが継続中なら、RollBack
            If FncUpdate <> C_NORMAL And PI_CanCommit = True And FLG_BEGIN_TRAN Then
                Call m_Com01.RollBack()
                FLG_BEGIN_TRAN = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Deletes every line of method code PI_Cd. It first checks references, then opens a
    ''' transaction, takes the lock, and deletes.
    ''' </summary>
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Com01Def.Com01Err
        Dim FLG_BEGIN_TRAN As Boolean = False
        Dim SQL As New StringBuilder
        Dim iRet As Integer

        FncDelete = C_ERROR
        Try
            PO_ErrMsg = ""

            '削除前のチェック
            iRet = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' The reference check runs before any transaction, so a code still in use fails
            ' without taking locks. Its message stays in PO_ErrMsg and the result is C_ERROR.
            If iRet < 0 Then
                Exit Function
            ElseIf iRet = 15 Then
                FncDelete = -105
                Exit Function
            End If

            If PI_CanCommit = True Then
                Ret = m_Com01.BeginTrans
                If Ret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                FLG_BEGIN_TRAN = True
            End If

            '更新ロック共通メソッド
            iRet = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            ' The lock is taken with counter -1, so deletion does not compare counters. It still
            ' fails with -150 when the code has already gone.
            If iRet <> C_NORMAL Then
                FncDelete = iRet
                Exit Function
            End If

            ' One DELETE removes all lines of the code for the current company, regardless of
            ' LINE_NO.
            SQL.Length = 0
            SQL.AppendLine("DELETE FROM M23_KAISYU ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" KAISYU_CD = '" & Com06_ForSql(PI_Cd, False) & "' AND ")
            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            '---- 回収・支払方法マスタ 
            Dim intUpdRow As Integer = 0
            Ret = m_Com01.RunSql(SQL.ToString(), intUpdRow)

            If Ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                FncDelete = C_LOCK
                Exit Function
            ElseIf Ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "回収方法マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                Exit Function
            End If

            If PI_CanCommit = True Then
                Call m_Com01.Commit()
                FLG_BEGIN_TRAN = False
            End If

            FncDelete = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            'トランザクションが継続中なら、RollBack
            If FncDelete <> C_NORMAL And PI_CanCommit = True And FLG_BEGIN_TRAN Then
                Call m_Com01.RollBack()
                FLG_BEGIN_TRAN = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Takes update locks on all lines of PI_Cd and, unless PI_OldCnter is -1, checks the stored
    ''' counter. It returns C_NORMAL, -150 when no rows exist, -100 on a counter mismatch, and
    ''' C_ERROR otherwise. The locks are released when the caller's transaction commits or rolls
    ''' back.
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim Ret As Com01Def.Com01Err
        Dim SQL As New StringBuilder

        Dim ds As DataSet = Nothing
        FncLockMyRec = C_ERROR

        Try

            PO_ErrMsg = ""

            '最新のレコードをロックし、最新のカウンターを取得
            SQL.Length = 0
            ' UPDLOCK makes SQL Server hold update locks on the selected rows until the
            ' transaction ends, so other sessions cannot take the same lock or change the rows in
            ' the meantime.
            SQL.AppendLine("SELECT CNTER FROM M23_KAISYU WITH (UPDLOCK) ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" KAISYU_CD = '" & Com06_ForSql(PI_Cd, False) & "' AND ")
            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" ORDER BY LINE_NO ")

            ds = New DataSet
            Ret = m_Com01.ExecuteAdapter(SQL.ToString(), ds, "")

            ' A lock conflict returns C_ERROR rather than C_LOCK. Callers pass this result
            ' straight through as their own.
            If Ret = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                Exit Function

            ElseIf Ret = Com01Def.Com01Err.Ok Then
                'OK
            ElseIf Ret = Com01Def.Com01Err.Inv Then
                ' Inv here means the code has no rows, which is reported as deleted by another
                ' session with -150.
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                FncLockMyRec = -150
                Exit Function
            Else
                PO_ErrMsg = "得回収・支払方法マスタのロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                Exit Function
            End If

            With ds

                ' Only the first row, which has the lowest LINE_NO, is compared, because the query
                ' is ordered by LINE_NO. For example, a stored 4 against a loaded 3 gives -100.
                If PI_OldCnter <> -1 Then
                    'カウンタが異なっていた場合はエラー
                    If CInt(.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(回収・支払方法マスタ　回収方法コード[" & PI_Cd & "])"
                        FncLockMyRec = -100
                        Exit Function
                    End If
                End If
            End With

            ds.Dispose()
            ds = Nothing

            FncLockMyRec = C_NORMAL
        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try
    End Function


    ''' <summary>
    ''' Refuses deletion while any customer (M32_TOKSK) or supplier (M42_SIRSK) record of the
    ''' company refers to PI_DelCd. It returns C_NORMAL only when all ten column checks report Inv.
    ''' </summary>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Com01Def.Com01Err
        Dim SQL As New StringBuilder

        Dim ds As DataSet = Nothing

        Dim i As Integer
        Dim strCheckTable As String
        Dim strErrTable As String
        Dim strErrColumn As String

        FncDeleteCheck = C_ERROR

        Try
            PO_ErrMsg = ""

            strCheckTable = ""
            strErrTable = ""
            strErrColumn = ""

            'M23_KAISYUの削除前チェックテーブル分ループ
            For i = 0 To 9
                ' Each pass chooses one table and one column to search; the ten cases cover five
                ' customer columns and five supplier columns.
                Select Case i
                    Case 0
                        '得意先マスタ（回収方法コード1）チェック用SELECT
                        strCheckTable = "M32_TOKSK"
                        strErrTable = "得意先マスタ"
                        strErrColumn = "KAISYU_CD1"
                    Case 1
                        '得意先マスタ（回収方法コード2）チェック用SELECT
                        strCheckTable = "M32_TOKSK"
                        strErrTable = "得意先マスタ"
                        strErrColumn = "KAISYU_CD2"
                    Case 2
                        '得意先マスタ（回収方法コード3）チェック用SELECT
                        strCheckTable = "M32_TOKSK"
                        strErrTable = "得意先マスタ"
                        strErrColumn = "KAISYU_CD3"
                    Case 3
                        '得意先マスタ（中継先回収方法コード）チェック用SELECT
                        strCheckTable = "M32_TOKSK"
                        strErrTable = "得意先マスタ"
                        strErrColumn = "CHUKET_KAISYU_CD"
                    Case 4
                        '得意先マスタ（本決済先回収方法コード）チェック用SELECT
                        strCheckTable = "M32_TOKSK"
                        strErrTable = "得意先マスタ"
                        strErrColumn = "HONKET_KAISYU_CD"
                    Case 5
                        '仕入先マスタ（回収方法コード1）チェック用SELECT
                        strCheckTable = "M42_SIRSK"
                        strErrTable = "仕入先マスタ"
                        strErrColumn = "KAISYU_CD1"
                    Case 6
                        '仕入先マスタ（回収方法コード2）チェック用SELECT
                        strCheckTable = "M42_SIRSK"
                        strErrTable = "仕入先マスタ"
                        strErrColumn = "KAISYU_CD2"
                    Case 7
                        '仕入先マスタ（回収方法コード3）チェック用SELECT
                        strCheckTable = "M42_SIRSK"
                        strErrTable = "仕入先マスタ"
                        strErrColumn = "KAISYU_CD3"
                    Case 8
                        '得意先マスタ（常用支払方法コード）チェック用SELECT
                        strCheckTable = "M32_TOKSK"
                        strErrTable = "得意先マスタ"
                        strErrColumn = "KAISYU_CD_TUDO"
                    Case 9
                        '仕入先マスタ（常用支払方法コード）チェック用SELECT
                        strCheckTable = "M42_SIRSK"
                        strErrTable = "仕入先マスタ"
                        strErrColumn = "KAISYU_CD_TUDO"

                End Select

                SQL.Length = 0
                ' The table and column names are fixed strings from the Select above; only the
                ' code value comes from the caller.
                SQL.AppendLine("SELECT " & strErrColumn & " FROM " & strCheckTable & " WHERE " & strErrColumn & " = '" & Com06_ForSql(PI_DelCd, False) & "' ")
                SQL.AppendLine(" AND KAISYA_CD = '" & gstrKaiCd & "' ")

                ds = New DataSet
                Ret = m_Com01.ExecuteAdapter(SQL.ToString(), ds, "")

                ' The first column that returns rows stops the loop with C_ERROR, and the message
                ' names that master table. For example, a customer using the code in KAISYU_CD2
                ' stops at pass 1.
                If Ret = Com01Def.Com01Err.Ok Then
                    'チェック対象あり
                    PO_ErrMsg = "この回収方法は" & strErrTable & "で使用されているため削除できません(回収方法コード[" & PI_DelCd & "])"
                    Exit Function
                ElseIf Ret = Com01Def.Com01Err.Inv Then
                    'チェック対象なし
                    ds.Dispose()
                Else
                    ' Any result other than Ok or Inv also stops the loop with C_ERROR, so an
                    ' unreadable reference table blocks the deletion.
                    PO_ErrMsg = strErrTable & "での使用チェックに失敗しました(回収方法コード[" & PI_DelCd & "])"
                    Exit Function
                End If
            Next i


            FncDeleteCheck = C_NORMAL

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

End Class
