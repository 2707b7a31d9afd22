' Reads, inserts, updates, deletes and row-locks billing-balance records in M63_SEQSK_ZAN, joined
' to the customer master M32_TOKSK and always limited to the company code FK01.gstrKaiCd. Reads
' build their SQL in FncMakeSqlReadZan and then either fill m_zanList through SetToStructZan or
' fill a DataSet the caller supplies. Each write first calls FncLockZanMyRec, which takes an
' update lock on the row and can compare its CNTER column with the value the caller read.
' FncUpdateZan increments CNTER, so that comparison catches concurrent edits. Functions return 0
' on success and -255 by default on failure, with the reason in PO_ErrMsg; 15, -100, -115 and -150
' mark specific outcomes.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class CLS_M32_Toksk

    '**********************************************************************************
    '　関数名     : 請求先残高マスタFunction
    '　機能       : 請求先残高マスタを検索しgtypSeqskZan配列を作成
    '　制約　     : 
    '**********************************************************************************
    Public Function GetSeqskZan(ByVal PI_SeqskCdFr As String,
                                ByVal PI_SeqskCdTo As String,
                                ByVal PI_TokskType As enmTokskType,
                                ByRef PO_ErrMsg As String) As Integer

        ' Declared outside the Try so that the Finally block can still dispose it after an
        ' exception.
        Dim ZanExistsDs As DataSet = Nothing
        ' One variable is reused for every row; SetToStructZan calls Initialize on it before
        ' filling, so no values carry over from the previous row.
        Dim CurStructZan As gtypSeqskZan = New gtypSeqskZan()

        ' Preset to -255 so that every early Exit Function, including one reached through the
        ' Catch, reports failure.
        GetSeqskZan = -255

        Try

            '変数を初期化
            PO_ErrMsg = ""
            ' The list is replaced at the start of every call, so earlier results are discarded
            ' even when this query then fails.
            m_zanList = New List(Of gtypSeqskZan)
            Dim SQL As String = ""

            'SQL文
            SQL = FncMakeSqlReadZan(PI_SeqskCdFr, PI_SeqskCdTo, PI_TokskType)

            '該当データがあるかチェック
            ZanExistsDs = New DataSet
            ' A negative result is a read failure and returns -255 with a message. Com01Err.Inv is
            ' the no-match case: it returns 15 and leaves m_zanList empty rather than treating the
            ' lack of rows as an error.
            Select Case m_Com01.ExecuteAdapter(SQL, ZanExistsDs, "")
                Case Is < 0
                    PO_ErrMsg = "請求先残高マスタの読み込みに失敗しました。"
                    Exit Function
                Case Com01Def.Com01Err.Inv
                    GetSeqskZan = 15
                    ZanExistsDs.Dispose()
                    ZanExistsDs = Nothing
                    Exit Function
            End Select

            'gtypSeqskZan配列に設定
            For i As Integer = 0 To ZanExistsDs.Tables(0).Rows.Count - 1
                ' Rows arrive ordered by SEQSK_CD, so m_zanList keeps that order.
                Dim row As DataRow = ZanExistsDs.Tables(0).Rows(i)
                Call SetToStructZan(row, CurStructZan)
                m_zanList.Add(CurStructZan)
            Next

            ' Setting the reference to Nothing after disposing keeps the Finally block from
            ' disposing the same DataSet a second time.
            ZanExistsDs.Dispose()
            ZanExistsDs = Nothing
            GetSeqskZan = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names the class
            ' and the method in which the exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        st.GetMethod.ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod.Name
        Finally
            Try
                If (Not (ZanExistsDs) Is Nothing) Then
                    ZanExistsDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    '**********************************************************************************
    '　関数名     : 請求先残高マスタFunction
    '　機能       : 請求先残高マスタを検索しDataSetに格納
    '　制約　     : 
    '**********************************************************************************
    Public Function GetSeqskZan(ByRef PI_SeqskCdFr As String,
                                ByRef PI_SeqskCdTo As String,
                                ByVal PI_TokskType As enmTokskType,
                                ByRef PO_Ds As DataSet, ByRef PI_TableNm As String,
                                ByRef PO_ErrMsg As String) As Integer

        ' This overload fills the caller's DataSet under the table name PI_TableNm instead of
        ' m_zanList. The caller owns that DataSet, so it is never disposed here.
        GetSeqskZan = -255

        Try
            '変数を初期化
            PO_ErrMsg = ""

            ' A Nothing DataSet is rejected before any SQL runs, and the function returns -255
            ' with a message.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "請求先残高データを設定するDataSetがNothingです"
                Exit Function
            End If

            Dim SQL As String = ""

            'SQL文
            SQL = FncMakeSqlReadZan(PI_SeqskCdFr, PI_SeqskCdTo, PI_TokskType)

            '該当データがあるかチェック
            Select Case m_Com01.ExecuteAdapter(SQL, PO_Ds, PI_TableNm)
                Case Is < 0
                    PO_ErrMsg = "請求先残高マスタの読み込みに失敗しました。"
                    Exit Function
                ' Returns 15 for no match, as the other overload does. Whether the named table is
                ' then present in PO_Ds depends on ExecuteAdapter.
                Case Com01Def.Com01Err.Inv
                    Return 15
            End Select
            GetSeqskZan = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        st.GetMethod.ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod.Name
        End Try
    End Function

    '**********************************************************************************
    '　関数名     : 
    '　機能       : 
    '　制約　     : 
    '**********************************************************************************
    Private Function FncMakeSqlReadZan(ByVal PI_SeqskCdFr As String,
                                       ByVal PI_SeqskCdTo As String,
                                       ByVal PI_TokskType As enmTokskType) As String
        ' Builds the SELECT that both GetSeqskZan overloads use. It inner-joins each customer to
        ' its balance row on code and company, so customers without a balance row are left out.
        Dim WhereSql As StringBuilder = New StringBuilder()

        WhereSql.Length = 0
        WhereSql.AppendLine("SELECT ")
        WhereSql.AppendLine(" TK.TOKSK_CD , ")
        WhereSql.AppendLine(" TK.TOKSK_NM1, TK.TOKSK_NM2, TK.TOKSK_RM, ")
        WhereSql.AppendLine(" TK.SIME_TYPE, TK.SIME_YMD1, TK.SIME_YMD2, TK.SIME_YMD3, ")
        WhereSql.AppendLine(" ZN.ST_URZN_YMD, ZN.ST_URZN_KIN, ")
        WhereSql.AppendLine(" ZN.ST_MAZN_YMD, ZN.ST_MAZN_KIN, ")
        WhereSql.AppendLine(" ZN.ST_SEZN_YMD, ZN.ST_SEZN_KIN, ")
        WhereSql.AppendLine(" ZN.CNTER ")
        WhereSql.AppendLine("FROM ")
        WhereSql.AppendLine(" M32_TOKSK AS TK ")
        WhereSql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZN ON ")
        WhereSql.AppendLine("  ZN.SEQSK_CD = TK.TOKSK_CD AND ")
        WhereSql.AppendLine("  ZN.KAISYA_CD = TK.KAISYA_CD ")
        WhereSql.AppendLine("WHERE ")

        ' OnlySeqsk keeps customers that are their own billing destination (TOKSK_CD = SEQSK_CD).
        ' OnlyToksk keeps customers billed under another code. Any other enum value adds no filter
        ' on this.
        If PI_TokskType = enmTokskType.OnlySeqsk Then
            WhereSql.AppendLine(" TK.TOKSK_CD = TK.SEQSK_CD AND ")
        ElseIf PI_TokskType = enmTokskType.OnlyToksk Then
            WhereSql.AppendLine(" TK.TOKSK_CD <> TK.SEQSK_CD AND ")
        End If
        ' An empty bound leaves that end of the range open, and doubling single quotes keeps a
        ' quote inside the literal. Every optional condition ends in AND, and the company
        ' condition always closes the clause. For example, OnlySeqsk with from "A001" and an empty
        ' to gives "TK.TOKSK_CD = TK.SEQSK_CD AND TK.TOKSK_CD >= 'A001' AND TK.KAISYA_CD = ...".
        If PI_SeqskCdFr <> "" Then
            WhereSql.AppendLine(" TK.TOKSK_CD >= '" + Replace(PI_SeqskCdFr, "'", "''") + "' AND ")
        End If
        If PI_SeqskCdTo <> "" Then
            WhereSql.AppendLine(" TK.TOKSK_CD <= '" + Replace(PI_SeqskCdTo, "'", "''") + "' AND ")
        End If
        WhereSql.AppendLine(" TK.KAISYA_CD = '" + FK01.gstrKaiCd + "' ")
        ' The join makes SEQSK_CD equal to TOKSK_CD, so this order is also the customer-code
        ' order.
        WhereSql.AppendLine("ORDER BY ZN.SEQSK_CD ASC ")

        Return WhereSql.ToString()
    End Function

    '**********************************************************************************
    '　関数名     : 
    '　機能       : 
    '　制約　     : 
    '**********************************************************************************
    Private Sub SetToStructZan(ByRef PI_DataRow As DataRow,
                               ByRef PO_Struct As gtypSeqskZan)
        Dim Ds As DataRow
        ' Resets the target first so that any field left unassigned cannot hold a value from a
        ' previous row.
        PO_Struct.Initialize()
        Ds = PI_DataRow

        ' Column names must match the SELECT list in FncMakeSqlReadZan. Option Strict Off lets
        ' each Object value convert implicitly to the field's type, so a value that cannot be
        ' converted throws, and GetSeqskZan's Catch turns that into PO_ErrMsg.
        PO_Struct.CD = Ds.Item("TOKSK_CD")
        PO_Struct.NM1 = Ds.Item("TOKSK_NM1")
        PO_Struct.NM2 = Ds.Item("TOKSK_NM2")
        PO_Struct.RM = Ds.Item("TOKSK_RM")
        PO_Struct.SIME_TYPE = Ds.Item("SIME_TYPE")
        PO_Struct.SIME_YMD1 = Ds.Item("SIME_YMD1")
        PO_Struct.SIME_YMD2 = Ds.Item("SIME_YMD2")
        PO_Struct.SIME_YMD3 = Ds.Item("SIME_YMD3")
        ' Each date column is read through Com06_99toDD. FncUpdateZan writes the same three fields
        ' back through Com06_DDto99, so the two conversions form a pair.
        PO_Struct.ST_URZN_YMD = Com06_99toDD(Ds.Item("ST_URZN_YMD"))
        PO_Struct.ST_URZN_KIN = Ds.Item("ST_URZN_KIN")
        PO_Struct.ST_MAZN_YMD = Com06_99toDD(Ds.Item("ST_MAZN_YMD"))
        PO_Struct.ST_MAZN_KIN = Ds.Item("ST_MAZN_KIN")
        PO_Struct.ST_SEZN_YMD = Com06_99toDD(Ds.Item("ST_SEZN_YMD"))
        PO_Struct.ST_SEZN_KIN = Ds.Item("ST_SEZN_KIN")
        PO_Struct.CNTER = Ds.Item("CNTER")
        Ds = Nothing

    End Sub

    '**********************************************************************************
    '　関数名     : 
    '　機能       : 
    '　制約　     : 
    '**********************************************************************************
    Private Function FncInsertZan(ByRef PI_SeqskCd As String,
                                  ByRef PI_DelExistData As Boolean,
                                  ByRef PO_ErrMsg As String) As Integer
        Dim cnt As Integer
        Dim SQL As String = ""
        Dim LockExec As Integer

        FncInsertZan = -255

        Try

            PO_ErrMsg = ""

            'ロック
            LockExec = FncLockZanMyRec(PI_SeqskCd, PO_ErrMsg, -1)
            If LockExec = -255 Then
                PO_ErrMsg = "請求先残高マスタの存在チェックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                Exit Function
            ElseIf LockExec = 0 Then
                If PI_DelExistData Then
                    SQL = "DELETE FROM M63_SEQSK_ZAN WHERE "
                    SQL = SQL + " SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND "
                    SQL = SQL + " KAISYA_CD = '" & FK01.gstrKaiCd & "'"
                    ' Only a RunSql result of 0 continues to the INSERT, whatever the number of
                    ' deleted rows. LockErr and every other result return -255 with a message.
                    Select Case m_Com01.RunSql(SQL, cnt)
                        Case Com01Def.Com01Err.LockErr
                            PO_ErrMsg = "請求先残高マスタの削除に失敗しました。ロックエラー　"
                            PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                            Exit Function
                        Case Is = 0
                        Case Else
                            PO_ErrMsg = "請求先残高マスタの削除に失敗しました。"
                            PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                            Exit Function
                    End Select
                Else '存在データがあるのに削除しないのであればOK
                    Return 0
                End If
            End If

            ' Clears the "deleted by another process" message that FncLockZanMyRec sets when it
            ' returns -150, so a successful insert ends with an empty message.
            PO_ErrMsg = ""

            '残高マスタ INSERT文
            SQL = "INSERT INTO M63_SEQSK_ZAN ("
            SQL = SQL + " KAISYA_CD, "
            SQL = SQL + " SEQSK_CD, "
            SQL = SQL + " TRK_YMD, "
            SQL = SQL + " MNT_YMD, "
            SQL = SQL + " INPMAN "
            SQL = SQL + ") "

            SQL = SQL + " SELECT "
            SQL = SQL + "'" & FK01.gstrKaiCd & "', "
            SQL = SQL + "'" & Replace(PI_SeqskCd, "'", "''") & "', "
            SQL = SQL + " TRK_YMD, "
            SQL = SQL + " MNT_YMD, "
            SQL = SQL + "'" & FK01.gstrInpMan & "'"
            SQL = SQL + "FROM M32_TOKSK "

            SQL = SQL + "WHERE "
            SQL = SQL + " KAISYA_CD = '" & FK01.gstrKaiCd & "' AND "
            SQL = SQL + " SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' "

            ' PrKeyErr means a balance row with this key already exists when the INSERT runs.
            ' Other non-zero results are general failures. All of them return -255.
            Select Case m_Com01.RunSql(SQL, cnt)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "請求先残高マスタの追加に失敗しました。キー重複エラー　"
                    PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                    Exit Function
                Case Is = 0
                    ' Exactly one row must be inserted. If no customer in this company has
                    ' SEQSK_CD equal to the code, the SELECT yields no rows, cnt is 0 and the
                    ' function fails.
                    If cnt <> 1 Then
                        PO_ErrMsg = "請求先残高マスタの追加に失敗しました。処理件数＝０　"
                        PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                        Exit Function
                    End If
                Case Else
                    PO_ErrMsg = "請求先残高マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                    Exit Function
            End Select
            FncInsertZan = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        st.GetMethod.ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod.Name
        End Try

    End Function

    '**********************************************************************************
    '　関数名     : 
    '　機能       : 請求先コードをキーに、請求先残高マスタを呼び出した値で更新する
    '　制約　     : gtypSeqskZanを利用した請求先残高マスタの更新処理
    '**********************************************************************************
    Public Function FncUpdateZan(ByRef PI_Struct As gtypSeqskZan,
                                 ByRef PI_UpdKeisiki As enmUpdKeisiki,
                                 ByRef PO_ErrMsg As String,
                                 Optional ByVal PI_MntYmd As String = "") As Integer
        Dim cnt As Integer
        Dim UpdateSql As StringBuilder = New StringBuilder()
        Dim LockExec As Integer

        FncUpdateZan = -255

        Try

            PO_ErrMsg = ""

            'ロック
            LockExec = FncLockZanMyRec(PI_Struct.CD, PO_ErrMsg, PI_Struct.CNTER)
            If LockExec <> 0 Then
                Return LockExec
            End If

            '------------------------------------------------------
            '	残高マスタ Update文
            '------------------------------------------------------
            UpdateSql.Length = 0
            UpdateSql.AppendLine("UPDATE M63_SEQSK_ZAN SET ")

            ' The update form chooses which date/amount pairs are written. All writes the URZN,
            ' MAZN and SEZN pairs, while Kake, Mae and Seiq each write only their own pair. Any
            ' other value writes no balance columns and still updates MNT_YMD, INPMAN and CNTER.
            ' Each pair line ends with a comma because MNT_YMD always follows.
            Select Case PI_UpdKeisiki
                Case enmUpdKeisiki.All
                    UpdateSql.AppendLine(" ST_URZN_YMD = '" & Com06_DDto99(PI_Struct.ST_URZN_YMD) & "', ")
                    UpdateSql.AppendLine(" ST_URZN_KIN = " & CStr(PI_Struct.ST_URZN_KIN) & ", ")
                    UpdateSql.AppendLine(" ST_MAZN_YMD = '" & Com06_DDto99(PI_Struct.ST_MAZN_YMD) & "', ")
                    UpdateSql.AppendLine(" ST_MAZN_KIN = " & CStr(PI_Struct.ST_MAZN_KIN) & ", ")
                    UpdateSql.AppendLine(" ST_SEZN_YMD = '" & Com06_DDto99(PI_Struct.ST_SEZN_YMD) & "', ")
                    UpdateSql.AppendLine(" ST_SEZN_KIN = " & CStr(PI_Struct.ST_SEZN_KIN) & ", ")
                Case enmUpdKeisiki.Kake
                    UpdateSql.AppendLine(" ST_URZN_YMD = '" & Com06_DDto99(PI_Struct.ST_URZN_YMD) & "', ")
                    UpdateSql.AppendLine(" ST_URZN_KIN = " & CStr(PI_Struct.ST_URZN_KIN) & ", ")
                Case enmUpdKeisiki.Mae
                    UpdateSql.AppendLine(" ST_MAZN_YMD = '" & Com06_DDto99(PI_Struct.ST_MAZN_YMD) & "', ")
                    UpdateSql.AppendLine(" ST_MAZN_KIN = " & CStr(PI_Struct.ST_MAZN_KIN) & ", ")
                Case enmUpdKeisiki.Seiq
                    UpdateSql.AppendLine(" ST_SEZN_YMD = '" & Com06_DDto99(PI_Struct.ST_SEZN_YMD) & "', ")
                    UpdateSql.AppendLine(" ST_SEZN_KIN = " & CStr(PI_Struct.ST_SEZN_KIN) & ", ")
            End Select

            ' A maintenance date supplied by the caller takes precedence; otherwise the server
            ' time from FK01.gcnnMain is stored.
            If PI_MntYmd <> "" Then
                UpdateSql.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "',")
            Else
                UpdateSql.AppendLine(" MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',")
            End If

            UpdateSql.AppendLine(" INPMAN = '" & FK01.gstrInpMan & "', ")
            ' Incrementing CNTER is what the optimistic check relies on. For example, two clients
            ' both read CNTER 4; the first update stores 5, so the second client's lock call with
            ' 4 returns -100.
            UpdateSql.AppendLine(" CNTER = (CNTER + 1) ")

            UpdateSql.AppendLine("WHERE ")

            UpdateSql.AppendLine(" SEQSK_CD = '" & Replace(PI_Struct.CD, "'", "''") & "' AND ")
            UpdateSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' A lock error during the UPDATE returns -115. A result of 0 with cnt other than 1
            ' returns -255 with "no data updated", and any other result returns -255.
            Select Case m_Com01.RunSql(UpdateSql.ToString, cnt)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_Struct.CD + "])"
                    Return -115
                Case Is = 0
                    If cnt <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_Struct.CD + "])"
                        Exit Function
                    End If
                Case Else
                    PO_ErrMsg = "請求先残高マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_Struct.CD + "])"
                    Exit Function
            End Select

            FncUpdateZan = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        st.GetMethod.ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod.Name
        End Try

    End Function

    '**********************************************************************************
    '　関数名     : 
    '　機能       : 
    '　制約　     : 
    '**********************************************************************************
    Private Function FncDeleteZan(ByRef PI_SeqskCd As String,
                                  ByRef PI_OnlyNotNeed As Boolean,
                                  ByRef PO_ErrMsg As String) As Integer
        Dim cnt As Integer
        Dim DeleteSql As New StringBuilder()
        Dim LockExec As Integer

        FncDeleteZan = -255

        Try

            PO_ErrMsg = ""

            ' A missing row (-150) counts as already deleted: the message is cleared and 0 is
            ' returned. Any other negative result aborts. Because the counter is -1, -100 cannot
            ' occur.
            LockExec = FncLockZanMyRec(PI_SeqskCd, PO_ErrMsg, -1)
            If LockExec = -150 Then
                PO_ErrMsg = ""
                Return 0
            ElseIf LockExec < 0 Then
                PO_ErrMsg = "請求先残高マスタの存在チェックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                Exit Function
            End If

            '------------------------------------------------------
            '	残高マスタ DELETE文
            '------------------------------------------------------
            DeleteSql.Length = 0
            DeleteSql.AppendLine("DELETE FROM M63_SEQSK_ZAN WHERE ")
            DeleteSql.AppendLine(" SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            ' With PI_OnlyNotNeed the row is deleted only when all three dates are empty and all
            ' three amounts are 0. A row holding balances is kept, and the function still returns
            ' 0 because the deleted count is never checked.
            If PI_OnlyNotNeed Then
                DeleteSql.AppendLine(" ST_URZN_YMD = '' AND ")
                DeleteSql.AppendLine(" ST_URZN_KIN = 0 AND ")
                DeleteSql.AppendLine(" ST_MAZN_YMD = '' AND ")
                DeleteSql.AppendLine(" ST_MAZN_KIN = 0 AND ")
                DeleteSql.AppendLine(" ST_SEZN_YMD = '' AND ")
                DeleteSql.AppendLine(" ST_SEZN_KIN = 0 AND ")
            End If
            DeleteSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "'")

            ' A result of 0 is success whether or not a row was removed. A lock error and any
            ' other result return -255.
            Select Case m_Com01.RunSql(DeleteSql.ToString, cnt)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "請求先残高マスタの削除に失敗しました。ロックエラー　"
                    PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                    Exit Function
                Case Is = 0
                Case Else
                    PO_ErrMsg = "請求先残高マスタの削除に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                    Exit Function
            End Select
            FncDeleteZan = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        st.GetMethod.ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod.Name
        End Try

    End Function

    '**********************************************************************************
    '　関数名     : 請求先残高マスタロック
    '　機能       : 請求先残高マスタをロックする　結果-255,0,-100,-150
    '　制約　     : 
    '**********************************************************************************
    Public Function FncLockZanMyRec(ByVal PI_SeqskCd As String,
                                    ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim SQL As String
        Dim ExistsDs As DataSet = Nothing

        ' The possible results are 0 for locked (and counter matching), -100 for a counter
        ' mismatch, -150 for no row, and -255 for a lock error, any other failure or an exception.
        FncLockZanMyRec = -255

        Try

            PO_ErrMsg = ""

            SQL = ""

            ' The SQL Server UPDLOCK hint holds an update lock on the matching row. How long it is
            ' held depends on the transaction the connection is in, so callers rely on lock and
            ' write sharing that transaction.
            SQL = "SELECT CNTER FROM M63_SEQSK_ZAN WITH (UPDLOCK) "
            SQL = SQL + "WHERE "
            SQL = SQL + " SEQSK_CD = '" + Replace(PI_SeqskCd, "'", "''") + "' AND "
            SQL = SQL + " KAISYA_CD = '" + FK01.gstrKaiCd + "' "

            ExistsDs = New DataSet
            Select Case m_Com01.ExecuteAdapter(SQL, ExistsDs, "")
                Case Com01Def.Com01Err.Ok
                    ' -1 disables the check. Otherwise the first row's CNTER must equal the value
                    ' the caller read, or the function returns -100.
                    If PI_OldCnter <> -1 Then
                        If CInt(ExistsDs.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                            Return -100
                        End If
                    End If
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                    Return -150
                ' A lock conflict and any other adapter result both return the default -255; only
                ' the message tells them apart.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "請求先残高マスタのロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg + "(請求先残高マスタ　請求先コード[" + PI_SeqskCd + "])"
                    Exit Function
            End Select

            ' On the success path the DataSet is disposed and set to Nothing, so the Finally block
            ' skips it.
            ExistsDs.Dispose()
            ExistsDs = Nothing
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        st.GetMethod.ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod.Name
            Exit Function
        Finally
            Try
                If (Not (ExistsDs) Is Nothing) Then
                    ExistsDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '**********************************************************************************
    '　関数名     : 得意先マスタ存在チェック
    '　機能       : 得意先マスタ存在チェック
    '　制約　     : 
    '**********************************************************************************
    Public Function CheckCd_Lower(ByVal PI_cd As String,
                              ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New StringBuilder()
        ' Returns -100 when a customer code exists that equals PI_cd when lower-cased but differs
        ' in its exact characters. No match, or an exact match, returns 0, and read errors return
        ' -255.
        CheckCd_Lower = -255
        Dim Com01Err As Com01Def.Com01Err
        Dim ExistsDs As DataSet = New DataSet()

        Try

            PO_ErrMsg = ""
            SQL.Length = 0

            SQL.AppendLine("SELECT TOKSK_CD FROM M32_TOKSK")
            SQL.AppendLine("WHERE ")
            ' Both sides are lower-cased and the input is trimmed, so the match ignores case and
            ' the input's surrounding spaces.
            SQL.AppendLine(" LOWER(TOKSK_CD) = LOWER('" & Replace(PI_cd.Trim(), "'", "''") & "') ")
            SQL.AppendLine(" AND KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ExistsDs = New DataSet
            Com01Err = m_Com01.ExecuteAdapter(SQL.ToString, ExistsDs, "")

            Select Case Com01Err
                Case Is < 0
                    PO_ErrMsg = "得意先マスタの読み込みに失敗しました。"
                    Exit Function
                ' No customer with this code in any letter case means the code is free, so the
                ' result is 0.
                Case Com01Def.Com01Err.Inv
                    Return 0
            End Select

            ' Only the first returned row is compared, after trimming and with case kept. For
            ' example, if "abc" is stored and "ABC" is entered, LOWER finds the row, "abc" <>
            ' "ABC", and the result is -100. If "abc" is entered, the result is 0.
            If CStr(ExistsDs.Tables(0).Rows(0)("TOKSK_CD")).Trim <> PI_cd.Trim Then
                Return -100
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf +
                        st.GetMethod.ReflectedType.ToString() + ControlChars.CrLf + st.GetMethod.Name
            Exit Function
        Finally
            Try
                If (Not (ExistsDs) Is Nothing) Then
                    ExistsDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '**********************************************************************************
    '　関数名     : 得意先初期値を取得
    '　機能       : 運用マスタから得意先の初期値を取得
    '　制約　     : 
    '**********************************************************************************
    Private Sub GetUserDefData(ByRef PO_TokskDef As gtypTokskDef)

        '変数宣言
        Dim SQL As StringBuilder = New StringBuilder()
        Dim ExistsDs As DataSet = Nothing

        Try

            ' Defaults are set before the query, so a failed query, a missing key or an exception
            ' still leaves usable values in PO_TokskDef.
            PO_TokskDef.Initialize()

            SQL.Length = 0
            SQL.AppendLine("SELECT UNYO_KEY, UNYO_VAL ")
            SQL.AppendLine("FROM C15_UNYO ")
            ' The LIKE pattern fetches every key containing M32Def. The Select Case below then
            ' keeps only four exact key names and ignores the rest.
            SQL.AppendLine("WHERE UNYO_KEY LIKE '%M32Def%' AND KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

            ExistsDs = New DataSet
            Select Case m_Com01.ExecuteAdapter(SQL.ToString, ExistsDs, "")
                ' Any non-zero adapter result, including the no-row case, leaves the defaults in
                ' place.
                Case Is <> 0
                    Exit Sub
            End Select

            For i As Integer = 0 To ExistsDs.Tables(0).Rows.Count - 1

                Select Case CStr(ExistsDs.Tables(0).Rows(i)("UNYO_KEY"))
                    Case "M32Def_KEISYO_NM"
                        ' Option Strict Off converts UNYO_VAL implicitly into each field's type. A
                        ' value that cannot convert throws and is caught below, keeping whatever
                        ' fields were assigned before it.
                        PO_TokskDef.KEISYO_NM = ExistsDs.Tables(0).Rows(i)("UNYO_VAL")
                    Case "M32Def_TAX_PROC_FL"
                        PO_TokskDef.TAX_PROC_FL = ExistsDs.Tables(0).Rows(i)("UNYO_VAL")
                    Case "M32Def_TAX_HSU_FL"
                        PO_TokskDef.TAX_HSU_FL = ExistsDs.Tables(0).Rows(i)("UNYO_VAL")
                    Case "M32Def_KNG_HSU_FL"
                        PO_TokskDef.KNG_HSU_FL = ExistsDs.Tables(0).Rows(i)("UNYO_VAL")
                End Select

            Next

            Exit Sub

        Catch ex As Exception
            Exit Sub
        Finally
            Try
                If (Not (ExistsDs) Is Nothing) Then
                    ExistsDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Sub

    '得意先情報保存用
    Public Structure gtypTokskDef
        ''' <summary>
        ''' Holds the customer defaults that GetUserDefData reads from C15_UNYO.
        ''' </summary>
        Public KEISYO_NM As String
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public TAX_HSU_FL As FKDef.genmTaxHsuFl
        Public KNG_HSU_FL As FKDef.genmKngHsuFl
        ''' <summary>
        ''' Gives each field a fixed default, which GetUserDefData overwrites for each matching key
        ''' it finds.
        ''' </summary>
        Public Sub Initialize()
            KEISYO_NM = ""
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            TAX_HSU_FL = FKDef.genmTaxHsuFl.Down
            KNG_HSU_FL = FKDef.genmKngHsuFl.Down
        End Sub
    End Structure

End Class
