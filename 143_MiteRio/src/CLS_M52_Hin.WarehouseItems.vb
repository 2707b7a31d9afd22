' Reads and writes the warehouse-by-item stock master (M53_SOUKO_HIN) and adds a few item-master
' (M52_HIN) helpers: mapping a result row into gtypSoukoHin, locked and counter-checked updates,
' inserts, listing stock items not yet registered to a warehouse, normalising a gtypHin before
' saving, a case-only code clash check, and loading per-company defaults from C15_UNYO. Every
' query goes through m_Com01 and is limited to the company in gstrKaiCd, and writes stamp
' gstrInpMan and the server time from gcnnMain. An update first takes an UPDLOCK on the row
' through FncLockSoukoHinMyRec inside the same transaction, compares CNTER with the value read
' earlier, then increments CNTER. Functions report a numeric code plus a message in PO_ErrMsg
' instead of throwing.
Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports GrapeCity.Framework.Windows

Imports Com01 = MiteRio.Com01
Imports Com01Def = MiteRio.Com01Def
Imports System.Runtime.Remoting.Contexts
Imports System.Reflection

Partial Public Class CLS_M52_Hin

    Private Sub SetToStructSoukoHin(ByRef PI_DataRow As DataRow,
                                 ByRef PO_Struct As gtypSoukoHin)

        ' Initialize runs first so any struct fields not copied below keep their defaults; the row
        ' must carry every listed column (including the joined warehouse and item names), and a
        ' DBNull in any of them fails the implicit conversion.
        PO_Struct.Initialize()                  ' 構造体の初期化

        With PI_DataRow
            PO_Struct.SOUKO_CD = .Item("SOUKO_CD")            ' 倉庫コード                        As   String
            PO_Struct.HIN_CD = .Item("HIN_CD")                ' 商品コード                        As   String
            PO_Struct.SOUKO_NM = .Item("SOUKO_NM")            ' 倉庫名称                          As   String
            PO_Struct.SOUKO_RM = .Item("SOUKO_RM")            ' 倉庫略名                          As   String
            PO_Struct.HIN_NM = .Item("HIN_NM")                ' 商品名称                          As   String
            PO_Struct.HIN_RM = .Item("HIN_RM")                ' 商品略称                          As   String
            PO_Struct.HIN_NM2 = .Item("HIN_NM2")                ' 商品名称2                          As   String

            PO_Struct.SAITEI_ZAI = .Item("SAITEI_ZAI")          ' 最低在庫数                        As   Decimal
            PO_Struct.TEKISEI_ZAI = .Item("TEKISEI_ZAI")        ' 適正在庫数                        As   Decimal
            PO_Struct.SAIDAI_ZAI = .Item("SAIDAI_ZAI")          ' 最大在庫数                        As   Decimal
            ' The start date goes through Com06_99toDD on the way in, while the update and insert
            ' paths pass it through Com06_DDto99 before writing.
            PO_Struct.ST_KAZN_YMD = Com06_99toDD(.Item("ST_KAZN_YMD"))            ' 初期月計算年月日                  As   String
            PO_Struct.ST_KAZN_SUR = .Item("ST_KAZN_SUR")        ' 初期月計算数量                    As   Decimal
            PO_Struct.ST_KAZN_JUR = .Item("ST_KAZN_JUR")        ' 初期年計算数量                    As   Decimal
            PO_Struct.ST_KAZN_KIN_NUKI = .Item("ST_KAZN_KIN_NUKI")        ' 初期月計算金額（税抜）            As   Decimal

            ' CNTER is kept so FncUpdateSoukoHin can hand it to FncLockSoukoHinMyRec for the
            ' optimistic check.
            PO_Struct.CNTER = .Item("CNTER")           ' カウンタ                          As   Integer

        End With

    End Sub

    ''' <summary>
    ''' PI_CanCommit True makes this function own the transaction (begin, commit or rollback); False
    ''' leaves all three to the caller. PI_UpdRyo and PI_UpdKaisi choose which column groups are
    ''' written. Returns FK01.RTN_OK, the lock check's code, -115 on a lock error, or -255 for
    ''' anything else.
    ''' </summary>
    Public Function FncUpdateSoukoHin(ByRef PI_UpdStruct As gtypSoukoHin,
                                 ByRef PI_CanCommit As Boolean,
                                 ByRef PO_ErrMsg As String,
                                 Optional PI_UpdRyo As Boolean = True,
                                 Optional PI_UpdKaisi As Boolean = True) As Integer

        Dim RtnCode As Com01Def.Com01Err
        Dim IsDoTransaction As Boolean = False
        Dim strSQL As StringBuilder = New StringBuilder()
        Dim AffectCnt As Integer
        ' Starts at -255 so every early GoTo returns the generic failure unless a branch sets a
        ' more specific code.
        Dim intRetCode As Integer = -255
        Dim intLockRetCode As Integer

        Try

            PO_ErrMsg = ""

            ' トランザクション開始
            If PI_CanCommit Then
                RtnCode = m_Com01.BeginTrans()
                If RtnCode <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"

                    GoTo FncUpdateSoukoHin_Exit
                End If

                IsDoTransaction = True
            End If

            '楽観的排他制御
            intLockRetCode = FncLockSoukoHinMyRec(PI_UpdStruct.SOUKO_CD, PI_UpdStruct.HIN_CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' A failed lock check passes its own code straight back: -100 for a changed counter,
            ' -150 for a deleted row, -255 otherwise. The UPDLOCK it took is held until the
            ' transaction ends.
            If intLockRetCode <> FK01.RTN_OK Then
                intRetCode = intLockRetCode
                GoTo FncUpdateSoukoHin_Exit
            End If

            strSQL.Length = 0
            strSQL.AppendLine("UPDATE M53_SOUKO_HIN SET ")

            ' Each optional group ends with a comma because MNT_YMD is always appended next. With
            ' both flags False, only MNT_YMD, INPMAN and CNTER change.
            If PI_UpdRyo = True Then
                strSQL.AppendLine(" SAITEI_ZAI = " + PI_UpdStruct.SAITEI_ZAI.ToString + ", ")
                strSQL.AppendLine(" TEKISEI_ZAI = " + PI_UpdStruct.TEKISEI_ZAI.ToString + ", ")
                strSQL.AppendLine(" SAIDAI_ZAI = " + PI_UpdStruct.SAIDAI_ZAI.ToString + ", ")

            End If
            If PI_UpdKaisi = True Then
                strSQL.AppendLine(" ST_KAZN_YMD = '" + Com06_DDto99(PI_UpdStruct.ST_KAZN_YMD) + "', ")
                strSQL.AppendLine(" ST_KAZN_SUR = " + PI_UpdStruct.ST_KAZN_SUR.ToString + ", ")
                strSQL.AppendLine(" ST_KAZN_JUR = " + PI_UpdStruct.ST_KAZN_JUR.ToString + ", ")
                strSQL.AppendLine(" ST_KAZN_KIN_NUKI = " + PI_UpdStruct.ST_KAZN_KIN_NUKI.ToString + ", ")
            End If
            strSQL.AppendLine(" MNT_YMD = '" + gcnnMain.GetSvrTime(False) + "',")
            strSQL.AppendLine(" INPMAN = '" + Replace(gstrInpMan, "'", "''") + "', ")
            ' Bumping CNTER is what makes the next optimistic check fail for anyone still holding
            ' the old value. For example, two screens both read 5; the first saves and the row
            ' becomes 6; the second then sees 6 <> 5 and gets -100.
            strSQL.AppendLine(" CNTER = (CNTER + 1) ") 'カウンタアップ '<必須>
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" SOUKO_CD = '" + Replace(PI_UpdStruct.SOUKO_CD, "'", "''") + "' AND ")
            strSQL.AppendLine(" HIN_CD = '" + Replace(PI_UpdStruct.HIN_CD, "'", "''") + "' AND ")
            ' The key is SOUKO_CD plus HIN_CD within the current company, so at most one row
            ' should match.
            strSQL.AppendLine(" KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ") '<必須>

            RtnCode = m_Com01.RunSql(strSQL.ToString(), AffectCnt)
            Select Case RtnCode
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg + "(得意先事業所別残高マスタ　倉庫コード[" + PI_UpdStruct.SOUKO_CD + "]、商品コード[" + PI_UpdStruct.HIN_CD + "])"
                    intRetCode = -115   ' ロックエラーコード
                    GoTo FncUpdateSoukoHin_Exit
                ' Any other non-Ok result leaves intRetCode at -255, which makes the Finally block
                ' roll back.
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "得意先事業所別残高マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg + "(得意先事業所別残高マスタ　倉庫コード[" + PI_UpdStruct.SOUKO_CD + "]、商品コード[" + PI_UpdStruct.HIN_CD + "])"
                    GoTo FncUpdateSoukoHin_Exit
            End Select

            ' Zero affected rows, for example when the row vanished after the lock check, counts
            ' as a failure and is rolled back like the other errors.
            If AffectCnt <> 1 Then
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg + "(得意先事業所別残高マスタ　倉庫コード[" + PI_UpdStruct.SOUKO_CD + "]、商品コード[" + PI_UpdStruct.HIN_CD + "])"
                GoTo FncUpdateSoukoHin_Exit
            End If

            ' Commit clears IsDoTransaction before intRetCode becomes RTN_OK, so the Finally block
            ' can never roll back work that was already committed.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                IsDoTransaction = False
            End If

            intRetCode = FK01.RTN_OK

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            ' A new StackTrace's frame 0 is this method, so the message names the failing class
            ' and method under the exception text.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
            GoTo FncUpdateSoukoHin_Exit

        Finally
            ' Rollback happens only when this call opened the transaction and did not reach
            ' RTN_OK. A caller-owned transaction is never touched here.
            If intRetCode <> FK01.RTN_OK And PI_CanCommit = True And IsDoTransaction = True Then
                m_Com01.RollBack()
                IsDoTransaction = False
            End If
        End Try

' Labels sit after End Try. A GoTo out of the Try still runs Finally first, so the rollback check
' always happens before the return.
FncUpdateSoukoHin_Exit:
        Return intRetCode

    End Function

    ''' <summary>
    ''' Locks one M53_SOUKO_HIN row with UPDLOCK and, when PI_OldCnter is not -1, checks that its
    ''' CNTER still equals that value. The lock lasts only as long as the caller's transaction.
    ''' Returns RTN_OK, -100 (counter changed), -150 (row missing) or -255 (lock or other failure).
    ''' </summary>
    Public Function FncLockSoukoHinMyRec(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim RtnCode As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim strSQL As String
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""

            ' UPDLOCK makes other writers wait or fail until this transaction ends; a blocked
            ' attempt comes back here as LockErr.
            strSQL = "SELECT CNTER FROM M53_SOUKO_HIN WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SOUKO_CD = '" + Replace(PI_SoukoCd, "'", "''") + "' AND "
            strSQL = strSQL & " HIN_CD = '" + Replace(PI_HinCd, "'", "''") + "' AND "
            strSQL = strSQL & " KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' "

            ds = New DataSet
            RtnCode = m_Com01.ExecuteAdapter(strSQL, ds, "")
            Select Case RtnCode
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg + "(倉庫別商品在庫マスタ　倉庫コード[" + PI_SoukoCd + "]、商品コード[" + PI_HinCd + "])"
                    GoTo FncLockSoukoHinMyRec_Exit
                ' Inv is the no-matching-row result (CheckCd_Lower labels it as no data), reported
                ' here as deleted by another process.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg + "(倉庫別商品在庫マスタ　倉庫コード[" + PI_SoukoCd + "]、商品コード[" + PI_HinCd + "])"
                    intRetCode = -150
                    GoTo FncLockSoukoHinMyRec_Exit
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "得意先事業所別残高マスタのロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg + "(倉庫別商品在庫マスタ　倉庫コード[" + PI_SoukoCd + "]、商品コード[" + PI_HinCd + "])"
                    GoTo FncLockSoukoHinMyRec_Exit
            End Select

            ' -1 is the "skip the check" value, so a caller that only wants the lock leaves
            ' PI_OldCnter at its default.
            If PI_OldCnter <> -1 Then
                ' Only reached after an Ok result, so Rows(0) exists. The key columns give at most
                ' one row.
                If CInt(ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    PO_ErrMsg = PO_ErrMsg + "(倉庫別商品在庫マスタ　倉庫コード[" + PI_SoukoCd + "]、商品コード[" + PI_HinCd + "])"
                    intRetCode = -100   ' 更新ロジック処理エラーコード
                    GoTo FncLockSoukoHinMyRec_Exit
                End If
            End If

            ' Disposal here and again in Finally is harmless; Finally also covers the early-exit
            ' and exception paths.
            ds.Dispose()
            ds = Nothing

            intRetCode = FK01.RTN_OK

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
            GoTo FncLockSoukoHinMyRec_Exit

        Finally
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try

FncLockSoukoHinMyRec_Exit:
        Return intRetCode

    End Function

    '--論理削除中のものも除く
    Public Function GetHin_NotSoukoRegist(ByVal PI_SoukoCd As String, ByVal PI_HinCdFr As String, ByVal PI_HInCdTo As String,
                                          ByRef PO_HinCd As List(Of String), ByRef PO_HinRm_Nm2 As List(Of String),
                                          ByRef PO_ErrMsg As String) As Integer

        ' Fills two parallel lists (the same index is the same item) with stock-managed, in-use
        ' items in an optional code range that have no M53_SOUKO_HIN row for the given warehouse.
        ' Returns RTN_OK, 15 when nothing matches, or -255.
        Dim RtnCode As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim strSQL As String
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""
            ' Both lists must be supplied by the caller; they are cleared rather than replaced, so
            ' the caller's own list objects receive the results.
            If PO_HinCd Is Nothing Then
                PO_ErrMsg = "商品コードを設定するリストがNothingです"
                GoTo GetHin_NotSoukoRegist_Exit
            End If
            If PO_HinRm_Nm2 Is Nothing Then
                PO_ErrMsg = "商品略名を設定するリストがNothingです"
                GoTo GetHin_NotSoukoRegist_Exit
            End If
            PO_HinCd.Clear()
            PO_HinRm_Nm2.Clear()

            '■SQL 
            strSQL = "SELECT HIN_CD, HIN_RM, HIN_NM2 FROM M52_HIN "
            strSQL = strSQL & "WHERE "
            ' A blank bound drops that side of the range. Both blank lists every qualifying item
            ' in the company. Every condition ends in AND because the company filter always
            ' follows.
            If PI_HinCdFr.Trim <> "" Then
                strSQL = strSQL & " HIN_CD >='" + Replace(PI_HinCdFr, "'", "''") + "' AND "
            End If
            If PI_HInCdTo.Trim <> "" Then
                strSQL = strSQL & " HIN_CD <='" + Replace(PI_HInCdTo, "'", "''") + "' AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' AND "
            ' Only items whose ZAIKO_YOUHI is the Need value and whose SIYO_KBN is 1 are offered.
            strSQL = strSQL & " ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND " '在庫要品種
            strSQL = strSQL & " SIYO_KBN = 1 AND "
            ' The subquery removes items already registered to this warehouse in the same company,
            ' so registering the returned codes cannot duplicate a key unless another process
            ' inserts first.
            strSQL = strSQL & " HIN_CD NOT IN ("
            strSQL = strSQL & "  SELECT HIN_CD FROM M53_SOUKO_HIN WHERE "
            strSQL = strSQL & "  SOUKO_CD = '" & Replace(PI_SoukoCd, "'", "''") & "' AND "
            strSQL = strSQL & "  KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') "

            ds = New DataSet
            RtnCode = m_Com01.ExecuteAdapter(strSQL, ds, "")
            ' Negative results are treated as errors, while Inv (no rows) is a separate non-error
            ' case returning 15 with both lists left empty.
            If RtnCode < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタ、倉庫別商品在庫マスタの読み込みに失敗しました。"
                GoTo GetHin_NotSoukoRegist_Exit

            ElseIf RtnCode = Com01Def.Com01Err.Inv Then
                intRetCode = 15
                ds.Dispose()
                ds = Nothing
                GoTo GetHin_NotSoukoRegist_Exit
            End If

            With ds.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    PO_HinCd.Add(.Rows(i).Item("HIN_CD"))
                    ' The display text is HIN_RM, a space, then HIN_NM2; for example "Bolt" and
                    ' "M6" give "Bolt M6". A DBNull in either column makes CStr throw, which ends
                    ' up in the Catch.
                    PO_HinRm_Nm2.Add(CStr(.Rows(i).Item("HIN_RM")) + " " + CStr(.Rows(i).Item("HIN_NM2")))
                Next
            End With

            ds.Dispose()
            ds = Nothing

            intRetCode = FK01.RTN_OK

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
            GoTo GetHin_NotSoukoRegist_Exit

        Finally
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try
        End Try

GetHin_NotSoukoRegist_Exit:
        Return intRetCode

    End Function

    ''' <summary>
    ''' Inserts one M53_SOUKO_HIN row from the struct for the current company, stamping both
    ''' creation and maintenance time from the server and starting CNTER at 0. Transaction ownership
    ''' follows PI_CanCommit as in FncUpdateSoukoHin. Returns RTN_OK, -100 for a duplicate key, -115
    ''' for a lock error, or -255.
    ''' </summary>
    Public Function FncInsertSoukoHin(ByRef PI_AddStruct As gtypSoukoHin,
                                      ByRef PI_CanCommit As Boolean,
                                       ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Com01Def.Com01Err
        Dim IsDoTransaction As Boolean = False
        Dim strSQL As StringBuilder = New StringBuilder()
        Dim AffectCnt As Integer
        Dim intRetCode As Integer = -255

        Try

            PO_ErrMsg = ""

            '============================================================
            ' トランザクション開始 
            '============================================================
            If PI_CanCommit Then
                RtnCode = m_Com01.BeginTrans()
                If RtnCode <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"

                    GoTo FncInsertSoukoHin_Exit
                End If

                IsDoTransaction = True
            End If

            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO M53_SOUKO_HIN (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" SOUKO_CD, ")
            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" SAITEI_ZAI, ")
            strSQL.AppendLine(" TEKISEI_ZAI, ")
            strSQL.AppendLine(" SAIDAI_ZAI, ")
            strSQL.AppendLine(" ST_KAZN_YMD, ")
            strSQL.AppendLine(" ST_KAZN_SUR, ")
            strSQL.AppendLine(" ST_KAZN_JUR, ")
            strSQL.AppendLine(" ST_KAZN_KIN_NUKI, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine(") VALUES (")
            strSQL.AppendLine("'" + Replace(gstrKaiCd, "'", "''") + "', ")
            strSQL.AppendLine("'" + Replace(PI_AddStruct.SOUKO_CD, "'", "''") + "', ")
            strSQL.AppendLine("'" + Replace(PI_AddStruct.HIN_CD, "'", "''") + "', ")
            strSQL.AppendLine("" + PI_AddStruct.SAITEI_ZAI.ToString + ", ")
            strSQL.AppendLine("" + PI_AddStruct.TEKISEI_ZAI.ToString + ", ")
            strSQL.AppendLine("" + PI_AddStruct.SAIDAI_ZAI.ToString + ", ")
            strSQL.AppendLine("'" + Com06_DDto99(PI_AddStruct.ST_KAZN_YMD) + "', ")
            strSQL.AppendLine("" + PI_AddStruct.ST_KAZN_SUR.ToString + ", ")
            strSQL.AppendLine("" + PI_AddStruct.ST_KAZN_JUR.ToString + ", ")
            strSQL.AppendLine("" + PI_AddStruct.ST_KAZN_KIN_NUKI.ToString + ", ")
            ' TRK_YMD and MNT_YMD each come from their own GetSvrTime call.
            strSQL.AppendLine(" '" + gcnnMain.GetSvrTime(False) + "',")
            strSQL.AppendLine(" '" + gcnnMain.GetSvrTime(False) + "',")
            strSQL.AppendLine("'" + Replace(gstrInpMan, "'", "''") + "', ")
            ' The counter starts at 0, so the first optimistic update of this row must pass 0 as
            ' the old CNTER.
            strSQL.AppendLine("0 ") ' カウンタ<必須>
            strSQL.AppendLine(") ")

            RtnCode = m_Com01.RunSql(strSQL.ToString(), AffectCnt)
            Select Case RtnCode
                ' A duplicate key means another process registered the same warehouse and item
                ' after this screen's candidate list (such as GetHin_NotSoukoRegist) was built.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg + "(倉庫別商品在庫マスタ　倉庫コード[" + PI_AddStruct.SOUKO_CD + "]、商品コード[" + PI_AddStruct.HIN_CD + "])"
                    intRetCode = -100   ' 重複キーエラーコード
                    GoTo FncInsertSoukoHin_Exit
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg + "(倉庫別商品在庫マスタ　倉庫コード[" + PI_AddStruct.SOUKO_CD + "]、商品コード[" + PI_AddStruct.HIN_CD + "])"
                    intRetCode = -115   ' ロックエラーコード
                    GoTo FncInsertSoukoHin_Exit
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "商品マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg + "(倉庫別商品在庫マスタ　倉庫コード[" + PI_AddStruct.SOUKO_CD + "]、商品コード[" + PI_AddStruct.HIN_CD + "])"
                    GoTo FncInsertSoukoHin_Exit
            End Select

            If PI_CanCommit = True Then
                m_Com01.Commit()
                IsDoTransaction = False
            End If

            intRetCode = FK01.RTN_OK


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
            GoTo FncInsertSoukoHin_Exit

        Finally
            ' Same rollback rule as the update: only for a transaction opened here that did not
            ' end in RTN_OK.
            If intRetCode <> FK01.RTN_OK And PI_CanCommit = True And IsDoTransaction = True Then
                m_Com01.RollBack()
                IsDoTransaction = False
            End If
        End Try

FncInsertSoukoHin_Exit:
        Return intRetCode

    End Function

    ''' <summary>
    ''' Convenience overload that registers an item to a warehouse with all quantities and the start
    ''' date left at Initialize's defaults. Callers see only RTN_OK or -255: the inner call's -100
    ''' or -115 becomes -255, while its message stays in PO_ErrMsg.
    ''' </summary>
    Public Function FncInsertSoukoHin(ByRef PI_HinCd As String, ByRef PI_SoukoCd As String, ByRef PI_CanCommit As Boolean,
                                       ByRef PO_ErrMsg As String) As Integer

        Dim Struct As New gtypSoukoHin()
        Dim intRetCode As Integer = -255

        Try

            PO_ErrMsg = ""
            Struct.Initialize()
            Struct.HIN_CD = PI_HinCd
            Struct.SOUKO_CD = PI_SoukoCd

            ' Overload resolution picks the struct version here because the first argument is a
            ' gtypSoukoHin.
            If FncInsertSoukoHin(Struct, PI_CanCommit, PO_ErrMsg) < FK01.RTN_OK Then

                GoTo FncInsertSoukoHin_Exit
            End If

            intRetCode = FK01.RTN_OK


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
            GoTo FncInsertSoukoHin_Exit

        End Try

FncInsertSoukoHin_Exit:
        Return intRetCode

    End Function

    ''' <summary>
    ''' Normalises an item struct in place through ByRef before it is saved. It fills a default
    ''' currency and clears fields that do not apply to the item's SYOKEIHI_FL. Returns RTN_OK, or
    ''' -255 with the exception text.
    ''' </summary>
    Public Function StructCheck(ByRef PI_Struct As gtypHin,
                                ByRef PO_ErrMsg As String) As Integer
        Dim intRetCode As Integer = -255

        Try

            PO_ErrMsg = ""
            'Nullチェック

            If PI_Struct.TUKA_CD = "" Then
                ' Only an empty currency code is replaced; any other value, valid or not, is kept.
                PI_Struct.TUKA_CD = "JPY"
            End If

            ' With SYOKEIHI_FL = 1 the item is forced to not need stock and loses its default
            ' warehouse. Any other value instead clears all three sets of *_KARI_KMK,
            ' *_KARI_HJO_FL and *_KARI_HJO manual journal fields.
            If PI_Struct.SYOKEIHI_FL = 1 Then
                PI_Struct.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
                PI_Struct.SOUKO_CD = ""
            Else
                '手動仕訳科目クリア
                PI_Struct.BUGYO_KARI_KMK = ""
                PI_Struct.BUGYO_KARI_HJO_FL = 0
                PI_Struct.BUGYO_KARI_HJO = ""
                PI_Struct.YAYOI_KARI_KMK = ""
                PI_Struct.YAYOI_KARI_HJO_FL = 0
                PI_Struct.YAYOI_KARI_HJO = ""
                PI_Struct.DAIJIN_KARI_KMK = ""
                PI_Struct.DAIJIN_KARI_HJO_FL = 0
                PI_Struct.DAIJIN_KARI_HJO = ""
            End If

            intRetCode = FK01.RTN_OK

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name

        End Try

        Return intRetCode
    End Function

    '---------------------------------------------------------------------------
    '    機能     : 『商品マスタ』大文字小文字の区別ありのcd存在チェック
    '
    '    返り値   : 0  = 存在しない、または存在
    '               -100 = 大文字小文字の違い
    '               -255 = その他エラー
    '---------------------------------------------------------------------------
    Public Function CheckCd_Lower(ByVal PI_cd As String, ByRef PO_ErrMsg As String) As Integer

        ' Finds an item code that differs from PI_cd only by letter case. LOWER on both sides
        ' finds the stored row whatever its casing, and a case-sensitive compare then tells the
        ' cases apart.
        Dim strSQL As New StringBuilder()
        Dim intRetCode As Integer = -255
        Dim RtnCode As Com01Def.Com01Err
        Dim ods As New DataSet()
        Dim foundCd As String

        Try
            PO_ErrMsg = ""
            '------------------------------------------
            'Where句の組み立て

            strSQL.Length = 0
            strSQL.AppendLine("SELECT HIN_CD FROM M52_HIN")
            strSQL.AppendLine("WHERE ")
            ' The input is trimmed before the comparison. The comparison at the end also trims
            ' both sides, so surrounding spaces never count as a difference.
            strSQL.AppendLine(" LOWER(HIN_CD) = LOWER('" + PI_cd.Trim().Replace("'", "''") + "') ")
            strSQL.AppendLine(" AND KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' ")

            '------------------------------------------
            'SQL発行
            ods = New DataSet
            RtnCode = m_Com01.ExecuteAdapter(strSQL.ToString, ods, "")
            If RtnCode < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                GoTo CheckCd_Lower_Exit
            ElseIf RtnCode = Com01Def.Com01Err.Inv Then
                ' No case-insensitive match returns 0, the not-found result in the header.
                intRetCode = 0 '該当データなし
                GoTo CheckCd_Lower_Exit
            End If
            ' Only the first returned row is examined; if several codes differ only by case, the
            ' result depends on which one the database returns first.
            foundCd = CStr(ods.Tables(0).Rows(0).Item("HIN_CD")).Trim

            ' For example, input "abc1" against stored "ABC1" matches under LOWER, but "ABC1" <>
            ' "abc1" gives -100; stored "abc1" gives RTN_OK. This relies on <> being
            ' case-sensitive.
            If foundCd <> PI_cd.Trim Then
                intRetCode = -100 '大文字小文字の違い
                GoTo CheckCd_Lower_Exit
            End If

            intRetCode = FK01.RTN_OK '存在

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + st.GetFrame(0).GetMethod.Name
            GoTo CheckCd_Lower_Exit

        Finally
            Try
                If ods IsNot Nothing Then ods.Dispose()
            Catch ex As Exception
            End Try

        End Try

CheckCd_Lower_Exit:
        Return intRetCode

    End Function


    ''' <summary>
    ''' Loads per-company item defaults from C15_UNYO into PO_TokskDef. Failures are ignored on
    ''' purpose, so callers always receive at least the Initialize defaults.
    ''' </summary>
    Private Sub GetUserDefData(ByRef PO_TokskDef As gtypHinDef)

        Dim strSQL As New StringBuilder()
        Dim intRetCode As Integer
        Dim ds As DataSet = Nothing

        Try
            ' Initialize first, so any key missing from the table, or a failed query, leaves that
            ' field at its default.
            PO_TokskDef.Initialize()

            '２）ユーザー定義の読み込み
            strSQL.Length = 0
            strSQL.AppendLine("SELECT UNYO_KEY, UNYO_VAL ")
            strSQL.AppendLine("FROM C15_UNYO ")
            ' The LIKE pattern picks up any key containing M52Def; the Select Case below keeps
            ' only the eight exact keys and silently skips the rest.
            strSQL.AppendLine("WHERE UNYO_KEY LIKE '%M52Def%' AND KAISYA_CD ='" + Replace(gstrKaiCd, "'", "''") + "' ")
            ds = New DataSet
            intRetCode = m_Com01.ExecuteAdapter(strSQL.ToString, ds, "")
            ' Any result other than Ok, including Inv for no rows, skips loading and keeps the
            ' defaults.
            If intRetCode <> Com01Def.Com01Err.Ok Then
                '失敗しても続行
                GoTo GetUserDefData_Exit
            End If
            With ds.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    ' If the same key appears on more than one row, the later row overwrites the
                    ' earlier value.
                    Select Case CStr(.Rows(i)("UNYO_KEY"))
                        Case "M52Def_SUR_TANI_NM" : PO_TokskDef.SUR_TANI_NM = .Rows(i)("UNYO_VAL")
                        Case "M52Def_SUR_KANRI_KBN" : PO_TokskDef.SUR_KANRI_KBN = .Rows(i)("UNYO_VAL")
                        Case "M52Def_TANKA_KBN" : PO_TokskDef.TANKA_KBN = .Rows(i)("UNYO_VAL")
                        Case "M52Def_G_TANKA_KBN" : PO_TokskDef.G_TANKA_KBN = .Rows(i)("UNYO_VAL")
                        Case "M52Def_KNG_HSU_FL" : PO_TokskDef.KNG_HSU_FL = .Rows(i)("UNYO_VAL")
                        Case "M52Def_TANA_HOU" : PO_TokskDef.TANA_HOU = .Rows(i)("UNYO_VAL")
                        Case "M52Def_GENKA_HOU" : PO_TokskDef.GENKA_HOU = .Rows(i)("UNYO_VAL")
                        Case "M52Def_LOT_FL" : PO_TokskDef.LOT_FL = .Rows(i)("UNYO_VAL")
                    End Select
                Next
            End With

GetUserDefData_Exit:
            ' Return inside the Try still runs the Finally block, so the DataSet is disposed on
            ' every path.
            Return

        Catch ex As Exception
            ' Exceptions are swallowed, leaving whatever fields were already set before the error.
            Return

        Finally
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try

        End Try

    End Sub

End Class
