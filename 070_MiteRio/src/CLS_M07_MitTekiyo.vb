' Reads and writes the estimate-summary master table M07_MIT_TEKIYO for the company code in
' gstrKaiCd, using the Com01 object handed to the constructor. Every read builds its query with
' FncMakeSqlRead. The result is then either mapped row by row through SetToStruct into
' MstDef.gtypBnr values or handed back as a DataSet. Updates and deletes first call FncLockMyRec,
' which locks the row and, for updates, compares the CNTER counter so that a stale copy is
' refused. Each public method catches exceptions inside its body and reports an Integer code (0 on
' success) plus a message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Public Class CLS_M07_MitTekiyo

    Private Const C_CLASS_NAME As String = "CLS_M07_MitTekiyo"

    ''' <summary>
    ''' Set once in the constructor and used by every method for queries, statements and transaction
    ''' control.
    ''' </summary>
    Public m_Com01 As Com01

    Public Sub New(ByRef PI_Com01 As Com01)
        ' Fails at construction so that no later method works with an empty database object.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M07_MitTekiyo初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

    '見積摘要取得処理
    Public Function GetMitTekiyo(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Dim objCom01Err As Com01Def.Com01Err
        Dim strSql As String

        Dim objDs As DataSet = Nothing

        Dim structData As MstDef.gtypBnr = New MstDef.gtypBnr
        ' Stays -255 on every failure path that does not set a more specific code, including
        ' exceptions; only the end of the Try body sets 0.
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "見積摘要データを設定するリストがNothingです"
                Exit Try
            End If
            ' The list is emptied before reading, so old entries never mix with new ones; if
            ' mapping a row throws, the rows added before it stay in the list.
            PO_DataList.Clear()

            strSql = ""
            strSql = FncMakeSqlRead("")
            objDs = New DataSet
            ' Rows are read back from the first table of this local DataSet, so the table name
            ' passed here is not used afterwards.
            objCom01Err = m_Com01.ExecuteAdapter(strSql, objDs, "")
            If objCom01Err < 0 Then
                PO_ErrMsg = "見積摘要マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf objCom01Err = Com01Def.Com01Err.Inv Then
                intRetCode = 15
                objDs.Dispose()
                objDs = Nothing
                Exit Try
            End If

            For intLoopCnt As Integer = 0 To objDs.Tables(0).Rows.Count - 1
                ' The same structData variable is refilled by SetToStruct on each pass before it
                ' is added.
                SetToStruct(objDs.Tables(0).Rows(intLoopCnt), structData)

                PO_DataList.Add(structData)
            Next

            objDs.Dispose()
            objDs = Nothing

            intRetCode = 0

        Catch ex As Exception
            ' A StackTrace built here has this method at frame 0, so the message ends with this
            ' class name and method name after the exception text.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod().ReflectedType.ToString & vbCrLf & objStack.GetMethod().Name
        Finally
            ' Runs on every exit path; a Dispose failure is swallowed so it cannot replace the
            ' return code or message already set.
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose()
                    objDs = Nothing
                End If
            Catch ex As Exception
                'DS Dispose失敗
            End Try
        End Try

        Return intRetCode
    End Function

    '構造体セット
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As MstDef.gtypBnr)
        Dim objRow As DataRow

        ' Maps one row of the FncMakeSqlRead query onto the structure. The column names must match
        ' that SELECT, where INPMAN_RM comes from the joined staff table rather than from
        ' M07_MIT_TEKIYO.
        PO_Struct.Initialize()
        objRow = PI_DataRow
        PO_Struct.CD = objRow("MITTEKI_CD")
        PO_Struct.NM = objRow("MITTEKI_NM")
        ' The invariant format keeps the slash and colon separators independent of the machine's
        ' culture; FncInsert and FncUpdate write these strings back as quoted literals when they
        ' are not empty.
        PO_Struct.TRK_YMD = CDate(objRow("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(objRow("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = objRow("INPMAN")
        PO_Struct.INPMAN_RM = objRow("INPMAN_RM")
        ' CNTER is the concurrency counter the caller has to keep and pass back through
        ' PI_UpdStruct.CNTER when calling FncUpdate.
        PO_Struct.CNTER = CInt(objRow("CNTER"))

        objRow = Nothing
    End Sub

    '見積摘要取得処理
    Public Function GetMitTekiyo(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim objCom01Err As Com01Def.Com01Err
        Dim strSql As String

        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""
            ' Unlike the list overloads, the caller owns this DataSet: results are loaded into
            ' table PI_TableNm and the DataSet is not disposed here.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "見積摘要データを設定するDataSetがNothingです"
                Exit Try
            End If

            strSql = ""
            strSql = FncMakeSqlRead("")
            objCom01Err = m_Com01.ExecuteAdapter(strSql, PO_Ds, PI_TableNm)
            If objCom01Err < 0 Then
                PO_ErrMsg = "見積摘要マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf objCom01Err = Com01Def.Com01Err.Inv Then
                ' Returns 15 for Inv, as the list overloads do, and leaves the caller's DataSet as
                ' ExecuteAdapter left it.
                intRetCode = 15
                Exit Try
            End If

            intRetCode = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod().ReflectedType.ToString & vbCrLf & objStack.GetMethod().Name
        End Try

        Return intRetCode
    End Function

    ' SQL文生成
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String

        ' Builds the SELECT shared by every read. An empty PI_Cd reads every code of the current
        ' company; otherwise it reads that one code. Single quotes are doubled before going into
        ' literals, so a code O'K becomes 'O''K'.
        Dim strMakeSql As String = ""

        strMakeSql = ""
        strMakeSql = "SELECT "
        strMakeSql = strMakeSql & " MT.*,  "
        ' The LEFT JOIN keeps rows whose INPMAN has no staff entry, and IsNull turns the missing
        ' name into an empty string, so INPMAN_RM is never null for SetToStruct.
        strMakeSql = strMakeSql & " IsNull(INP.TAN_RM, '') AS INPMAN_RM  "
        strMakeSql = strMakeSql & "FROM "
        strMakeSql = strMakeSql & " M07_MIT_TEKIYO AS MT "
        strMakeSql = strMakeSql & "LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = MT.INPMAN AND INP.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'"
        strMakeSql = strMakeSql & "WHERE "
        ' The code filter is put in front of the company condition with AND, and the company
        ' condition is always added, so both cases end in valid SQL.
        If PI_Cd <> "" Then
            strMakeSql = strMakeSql & " MT.MITTEKI_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
        End If
        strMakeSql = strMakeSql & " MT.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
        ' Ascending code order fixes both the list order and which row GetOneMitTeki takes first.
        strMakeSql = strMakeSql & "ORDER BY MT.MITTEKI_CD ASC "

        Return strMakeSql

    End Function
    '見積摘要取得処理
    Public Function GetMitTekiyo(ByRef PI_MitTekiCd As String, ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer
        Dim objCom01Err As Com01Def.Com01Err
        Dim strSql As String

        Dim objDs As DataSet = Nothing

        Dim structData As MstDef.gtypBnr = New MstDef.gtypBnr
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "見積摘要データを設定するリストがNothingです"
                Exit Try
            End If
            PO_DataList.Clear()

            strSql = ""
            ' Same flow as the first list overload, narrowed to PI_MitTekiCd; an empty code still
            ' returns every row of the company.
            strSql = FncMakeSqlRead(PI_MitTekiCd)
            objDs = New DataSet
            objCom01Err = m_Com01.ExecuteAdapter(strSql, objDs, "")
            If objCom01Err < 0 Then
                PO_ErrMsg = "見積摘要マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf objCom01Err = Com01Def.Com01Err.Inv Then
                intRetCode = 15
                objDs.Dispose()
                objDs = Nothing
                Exit Try
            End If

            For intLoopCnt As Integer = 0 To objDs.Tables(0).Rows.Count - 1
                SetToStruct(objDs.Tables(0).Rows(intLoopCnt), structData)

                PO_DataList.Add(structData)
            Next

            objDs.Dispose()
            objDs = Nothing

            intRetCode = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod().ReflectedType.ToString & vbCrLf & objStack.GetMethod().Name
        Finally
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose()
                    objDs = Nothing
                End If
            Catch ex As Exception
                'DS Dispose失敗
            End Try
        End Try

        Return intRetCode
    End Function

    '1件の摘要出力用
    Public Function GetOneMitTeki(ByVal PI_MitTekiCd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer
        Dim objCom01Err As Com01Def.Com01Err
        Dim strSql As String

        Dim objDs As DataSet = Nothing
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The output is reset before the query, so a failed lookup leaves the caller a freshly
            ' initialized record.
            PO_Data.Initialize()
            strSql = ""
            strSql = FncMakeSqlRead(PI_MitTekiCd)
            objDs = New DataSet
            objCom01Err = m_Com01.ExecuteAdapter(strSql, objDs, "")

            If objCom01Err < 0 Then
                PO_ErrMsg = "見積摘要マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf objCom01Err = Com01Def.Com01Err.Inv Then
                intRetCode = 15
                objDs.Dispose()
                objDs = Nothing
                Exit Try
            End If

            ' Only the first row is mapped. With a code given, the filter selects that code; with
            ' an empty PI_MitTekiCd all rows are read and the lowest code is taken.
            SetToStruct(objDs.Tables(0).Rows(0), PO_Data)

            objDs.Dispose()
            objDs = Nothing

            intRetCode = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod().ReflectedType.ToString & vbCrLf & objStack.GetMethod().Name
        Finally
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose()
                    objDs = Nothing
                End If
            Catch ex As Exception
                'DS Dispose失敗
            End Try
        End Try

        Return intRetCode
    End Function

    '見積摘要の登録処理
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim objTorizmst As Com01Def.Com01Err
        Dim intInsertCnt As Integer
        Dim booTrans As Boolean = False
        Dim strSql As String
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""

            ' With PI_CanCommit False, the insert runs inside whatever transaction the caller
            ' manages, and this method neither commits nor rolls back.
            If PI_CanCommit Then
                objTorizmst = m_Com01.BeginTrans()
                If objTorizmst <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    ' booTrans records that this method opened the transaction, so the Finally
                    ' block rolls back only what it began.
                    booTrans = True
                End If
            End If

            strSql = ""
            strSql = "INSERT INTO M07_MIT_TEKIYO ("
            strSql = strSql & " KAISYA_CD, "
            strSql = strSql & " MITTEKI_CD, "
            strSql = strSql & " MITTEKI_NM, "
            strSql = strSql & " TRK_YMD, "
            strSql = strSql & " MNT_YMD, "
            strSql = strSql & " INPMAN, "
            strSql = strSql & " CNTER "
            strSql = strSql & ") VALUES ("
            strSql = strSql & "'" & Replace(gstrKaiCd, "'", "''") & "', "
            strSql = strSql & "'" & Replace(PI_AddStruct.CD, "'", "''") & "', "
            ' The name goes through Com06_ForSql and gets an N prefix so it is written as a
            ' Unicode literal.
            strSql = strSql & "N'" & Com06_ForSql(PI_AddStruct.NM, False) & "', "

            ' An empty registration date falls back to the text from gcnnMain.GetSvrTime(False);
            ' the maintenance date below follows the same rule.
            If PI_AddStruct.TRK_YMD <> "" Then
                strSql = strSql & "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                strSql = strSql & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                strSql = strSql & "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSql = strSql & " '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSql = strSql & "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "
            ' New rows start with CNTER 0, and each FncUpdate raises it by one.
            strSql = strSql & "0 "
            strSql = strSql & ") "

            objTorizmst = m_Com01.RunSql(strSql, intInsertCnt)
            ' A duplicate key returns -100 and a lock returns -115; any other result keeps -255.
            ' Every failure leaves the method before Commit, so Finally rolls back a transaction
            ' begun here.
            Select Case objTorizmst
                Case Com01Def.Com01Err.Ok
                    '追加処理成功
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー違反
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_AddStruct.CD & "]" & ")"
                    intRetCode = -100
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    '追加処理ロック中
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_AddStruct.CD & "]" & ")"
                    intRetCode = -115
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積摘要マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_AddStruct.CD & "]" & ")"
                    Exit Try
            End Select

            'commit
            If PI_CanCommit Then
                m_Com01.Commit()
                booTrans = False
            End If

            intRetCode = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod().ReflectedType.ToString & vbCrLf & objStack.GetMethod().Name
        Finally
            ' Also covers a Commit that throws: the code is then still -255 and booTrans still
            ' True, so the rollback is attempted.
            If intRetCode <> 0 And PI_CanCommit And booTrans Then
                m_Com01.RollBack()
                booTrans = False
            End If
        End Try

        Return intRetCode
    End Function

    '見積摘要の更新処理
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim objTorizmst As Com01Def.Com01Err
        Dim intUpdateCnt, intLockRet As Integer
        Dim booTrans As Boolean = False
        Dim strSql As String
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""

            If PI_CanCommit Then
                objTorizmst = m_Com01.BeginTrans
                If objTorizmst <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    booTrans = True
                End If
            End If

            '完全排他チェック
            intLockRet = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If intLockRet <> 0 Then
                intRetCode = intLockRet
                Exit Try
            End If

            strSql = ""
            strSql = "UPDATE M07_MIT_TEKIYO SET "
            strSql = strSql & " MITTEKI_NM = N'" & Com06_ForSql(PI_UpdStruct.NM, False) & "', "
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSql = strSql & " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSql = strSql & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            strSql = strSql & " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "
            ' Raising CNTER makes every copy read before this update fail its next counter check.
            ' Example: two users read CNTER 3; the first saves and the row becomes 4; the second
            ' passes 3, FncLockMyRec reads 4 and returns -100.
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            strSql = strSql & " MITTEKI_CD = '" & Replace(PI_UpdStruct.CD, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            objTorizmst = m_Com01.RunSql(strSql, intUpdateCnt)
            ' A lock conflict returns -115, like the insert; any other statement failure keeps
            ' -255.
            If objTorizmst = Com01Def.Com01Err.LockErr Then
                '更新処理ロック中
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_UpdStruct.CD & "]" & ")"
                intRetCode = -115
                Exit Try
            ElseIf objTorizmst <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "見積摘要マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_UpdStruct.CD & "]" & ")"
                Exit Try
            ElseIf intUpdateCnt <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_UpdStruct.CD & "]" & ")"
                Exit Try
            End If

            'commit
            If PI_CanCommit Then
                m_Com01.Commit()
                booTrans = False
            End If

            intRetCode = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod().ReflectedType.ToString & vbCrLf & objStack.GetMethod().Name
        Finally
            If intRetCode <> 0 And PI_CanCommit And booTrans Then
                m_Com01.RollBack()
                booTrans = False
            End If
        End Try

        Return intRetCode
    End Function

    '見積摘要の削除処理
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim objTorizmst As Com01Def.Com01Err
        Dim intDeleteCnt, intLockRet As Integer
        Dim booTrans As Boolean = False
        Dim strSql As String
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""

            If PI_CanCommit Then
                objTorizmst = m_Com01.BeginTrans
                If objTorizmst <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    booTrans = True
                End If
            End If

            '完全排他チェック
            intLockRet = FncLockMyRec(PI_Cd, PO_ErrMsg)
            If intLockRet <> 0 Then
                intRetCode = intLockRet
                Exit Try
            End If

            strSql = ""
            strSql = "DELETE FROM M07_MIT_TEKIYO "
            strSql = strSql & "WHERE "
            strSql = strSql & " MITTEKI_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            objTorizmst = m_Com01.RunSql(strSql, intDeleteCnt)
            ' Failure codes mirror FncUpdate: -115 for a lock, -255 for any other statement error,
            ' each followed by a rollback of a transaction begun here.
            If objTorizmst = Com01Def.Com01Err.LockErr Then
                '更新処理ロック中
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_Cd & "]" & ")"
                intRetCode = -115
                Exit Try
            ElseIf objTorizmst <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "見積摘要マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_Cd & "]" & ")"
                Exit Try
            End If

            'commit
            If PI_CanCommit Then
                m_Com01.Commit()
                booTrans = False
            End If

            intRetCode = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod().ReflectedType.ToString & vbCrLf & objStack.GetMethod().Name
        Finally
            If intRetCode <> 0 And PI_CanCommit And booTrans Then
                m_Com01.RollBack()
                booTrans = False
            End If
        End Try

        Return intRetCode
    End Function

    '見積摘要レコードロック関数
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim objTorizmst As Com01Def.Com01Err
        Dim strSql As String
        Dim objDs As DataSet = Nothing
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""
            strSql = ""
            ' UPDLOCK holds an update lock on the row until the surrounding transaction ends, so
            ' no other session can change it between this check and the caller's UPDATE or DELETE.
            ' Without a transaction, the lock ends with this statement.
            strSql = "SELECT CNTER FROM M07_MIT_TEKIYO WITH (UPDLOCK) "
            strSql = strSql & "WHERE "
            strSql = strSql & " MITTEKI_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            objDs = New DataSet
            objTorizmst = m_Com01.ExecuteAdapter(strSql, objDs, "")
            ' A lock conflict here keeps -255 and sets its own message, unlike the -115 the write
            ' statements return.
            If objTorizmst = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_Cd & "]" & ")"
                Exit Try
            Else
                Select Case objTorizmst
                    Case Com01Def.Com01Err.Ok
                        '完全排他チェック
                        If PI_OldCnter <> -1 Then
                            If CInt(objDs.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                                PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                                PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_Cd & "]" & ")"
                                intRetCode = -100
                                Exit Try
                            End If
                        End If
                    ' Inv means the locking SELECT found no row for this code; the message reports
                    ' it as deleted by another process, with code -150.
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています。"
                        PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_Cd & "]" & ")"
                        intRetCode = -150
                        Exit Try
                    ' Any other result from the query keeps -255 with a generic lock-failure
                    ' message.
                    Case Else
                        PO_ErrMsg = "ロックに失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "(" & "見積摘要マスタ" & "　" & "見積摘要コード" & "[" & PI_Cd & "]" & ")"
                        Exit Try
                End Select
            End If

            objDs.Dispose()
            objDs = Nothing

            ' Success only when the row was found and locked and, if requested, its counter
            ' matched.
            intRetCode = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetMethod().ReflectedType.ToString & vbCrLf & objStack.GetMethod().Name
        Finally
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose()
                    objDs = Nothing
                End If
            Catch ex As Exception
                'DS Dispose失敗
            End Try
        End Try

        Return intRetCode
    End Function

End Class
