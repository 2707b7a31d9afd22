' Row locking and update helpers for order headers, order lines, customer master and sales
' headers, all building SQL Server statements as strings and sending them through m_Com01
' (FK01.gcnnMain for the shipment-history read). Each function returns 0 on success and a negative
' code on failure, with the message for the user in PO_ErrMsg, and turns exceptions into a message
' rather than throwing. The Lock_ functions take an update lock on one row and optionally compare
' its CNTER column against the value the caller read earlier. The Update_ functions increment
' CNTER, so another terminal that still holds the old counter gets -100 from its next lock check.
' Option Strict Off allows the implicit Object-to-Integer assignments from result rows and the
' enum-to-text concatenations in the SQL.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Text


Partial Public Class CLS_D11_Uri

#Region "ロック関数関係"
    ''' <summary>
    ''' 受注データヘッダロック処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[in] 操作会社コード</param>
    ''' <param name="PI_JDataNo">[in] 対象の受注データNO</param>
    ''' <param name="PO_ErrMsg">[out] エラー時メッセージ</param>
    ''' <param name="PI_OldCnter">[in] カウンタ(省略時：-1) ※省略すると存在チェックのみ行う</param>
    ''' <returns>0=OK  0以外=NG</returns>
    Private Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String _
                                    , ByVal PI_JDataNo As Integer _
                                    , ByRef PO_ErrMsg As String _
                                    , Optional ByVal PI_OldCnter As Integer = -1 _
                                    ) As Integer

        ' Start at -255 so that every path that exits without setting a code (lock conflict,
        ' unexpected result, exception) reports a generic failure; only the explicit branches
        ' below set 0, -100 or -150.
        Lock_D06_JYU_HD = -255

        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            Dim Rtn As Com01Def.Com01Err
            Dim strSql As String = ""

            strSql = ""
            ' WITH (UPDLOCK) makes SQL Server take an update lock on the row it reads, so a second
            ' terminal running the same SELECT has to wait or fail. If the connection is inside a
            ' transaction, the lock lasts until that transaction ends, so the caller should lock
            ' before it updates, within the same transaction.
            strSql = strSql & "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            strSql = strSql & "WHERE "
            '受注データの特定・検索
            strSql = strSql & " JDATA_NO = " & PI_JDataNo & " AND "
            ' Single quotes are doubled so a company code containing a quote stays inside the SQL
            ' string literal; the numeric order number is concatenated without quotes.
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet
            ' The DataSet receives the CNTER value that the counter comparison below reads.
            Rtn = m_Com01.ExecuteAdapter(strSql, ds, "")

            ' A lock conflict keeps the -255 return and only sets the busy message.
            If (Rtn = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            ElseIf (Rtn = Com01Def.Com01Err.Ok) Then
                ' With the default of -1 the counter is ignored and reaching this branch only
                ' confirms the row exists. Otherwise the stored counter must equal the caller's:
                ' for example, PI_OldCnter 5 against stored CNTER 6 means someone updated the row
                ' since it was read, giving -100.
                If PI_OldCnter = -1 OrElse CInt(ds.Tables(0).Rows(0)("CNTER")) = PI_OldCnter Then
                Else
                    ' -100 lets callers tell a stale counter apart from a missing row (-150) or
                    ' any other failure (-255).
                    Lock_D06_JYU_HD = -100
                    PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Function
                End If

            ElseIf (Rtn = Com01Def.Com01Err.Inv) Then
                ' The Inv result from ExecuteAdapter is reported as -150 with the message saying
                ' the order has been deleted.
                Lock_D06_JYU_HD = -150
                PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            Else
                ' Any other result from ExecuteAdapter keeps -255 and gets the generic
                ' lock-failure message.
                PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbCrLf & _
                          "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            End If
            '正常
            Lock_D06_JYU_HD = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with the
            ' declaring type and this function's name, which identifies where the exception
            ' occurred.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' The inner Try keeps a failure in Dispose from replacing the return code or message
            ' already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' 得意先マスタロック処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[in] 操作会社コード</param>
    ''' <param name="PI_TokskCd">[in] 得意先コード</param>
    ''' <param name="PO_ErrMsg">[out] エラー時メッセージ</param>
    ''' <param name="PI_OldCnter">[in] カウンタ(省略時：-1) ※省略すると存在チェックのみ行う</param>
    ''' <returns>0=OK  0以外=NG</returns>
    Public Function Lock_M32_TOKSK(ByVal PI_KaisyaCd As String _
                                , ByVal PI_TokskCd As String _
                                , ByRef PO_ErrMsg As String _
                                , Optional ByVal PI_OldCnter As Integer = -1 _
                                ) As Integer

        ' Customer-master counterpart of the order-header lock: the same return codes (0, -100,
        ' -150, -255) and the same counter rule, keyed by a string customer code.
        Lock_M32_TOKSK = -255

        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            Dim Rtn As Com01Def.Com01Err
            Dim strSql As String = ""

            strSql = ""
            ' The same UPDLOCK read as the order-header lock, here on the customer master row.
            strSql = strSql & "SELECT CNTER FROM M32_TOKSK WITH (UPDLOCK) "
            strSql = strSql & "WHERE "
            ' The customer code is a string key, so it is quoted and its quotes doubled like the
            ' company code.
            strSql = strSql & " TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet
            Rtn = m_Com01.ExecuteAdapter(strSql, ds, "")


            If (Rtn = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                            "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                Exit Function
            ElseIf (Rtn = Com01Def.Com01Err.Ok) Then
                ' Omitting PI_OldCnter (-1) checks only that the customer row exists; a passed
                ' counter must match CNTER exactly or the result is -100.
                If PI_OldCnter = -1 OrElse CInt(ds.Tables(0).Rows(0)("CNTER")) = PI_OldCnter Then
                Else
                    Lock_M32_TOKSK = -100
                    PO_ErrMsg = "対象の得意先マスタに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Function
                End If

            ElseIf (Rtn = Com01Def.Com01Err.Inv) Then
                ' Inv from ExecuteAdapter is reported as -150 with the message saying the customer
                ' has been deleted.
                Lock_M32_TOKSK = -150
                PO_ErrMsg = "対象の得意先マスタは他端末もしくは自端末により削除されています。" & vbCrLf & _
                            "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                Exit Function
            Else
                PO_ErrMsg = "対象の得意先マスタのロックに失敗しました。" & vbCrLf & _
                          "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                Exit Function
            End If
            '正常
            Lock_M32_TOKSK = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' 売上データヘッダロック処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[in] 操作会社コード</param>
    ''' <param name="PI_DataNo">[in] 対象の売上データNO</param>
    ''' <param name="PO_ErrMsg">[out] エラー時メッセージ</param>
    ''' <param name="PI_OldCnter">[in] カウンタ(省略時：-1) ※省略すると存在チェックのみ行う</param>
    ''' <returns>0=OK  0以外=NG</returns>
    Public Function Lock_D11_URI_HD(ByVal PI_KaisyaCd As String _
                                , ByVal PI_DataNo As Integer _
                                , ByRef PO_ErrMsg As String _
                                , Optional ByVal PI_OldCnter As Integer = -1 _
                                ) As Integer

        ' Sales-header counterpart, keyed by DATA_NO instead of JDATA_NO, with the same return
        ' codes and counter rule as the two locks above.
        Lock_D11_URI_HD = -255

        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            Dim Rtn As Com01Def.Com01Err
            Dim strSql As String = ""

            strSql = ""
            ' The update lock here is on the D11_URI_HD row of the sales slip being edited.
            strSql = strSql & "SELECT CNTER FROM D11_URI_HD WITH (UPDLOCK) "
            strSql = strSql & "WHERE "
            strSql = strSql & " DATA_NO = " & PI_DataNo & " AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet
            Rtn = m_Com01.ExecuteAdapter(strSql, ds, "")

            If (Rtn = Com01Def.Com01Err.LockErr) Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                            "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            ElseIf (Rtn = Com01Def.Com01Err.Ok) Then
                ' A counter match or an omitted counter falls through to the success code; a
                ' mismatch returns -100.
                If PI_OldCnter = -1 OrElse CInt(ds.Tables(0).Rows(0)("CNTER")) = PI_OldCnter Then
                Else
                    Lock_D11_URI_HD = -100
                    PO_ErrMsg = "対象の売上データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Function
                End If

            ElseIf (Rtn = Com01Def.Com01Err.Inv) Then
                ' Inv from ExecuteAdapter is reported as -150 with the message saying the sales
                ' data has been deleted.
                Lock_D11_URI_HD = -150
                PO_ErrMsg = "対象の売上データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                            "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            Else
                PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbCrLf & _
                          "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                Exit Function
            End If
            '正常
            Lock_D11_URI_HD = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
#End Region

#Region "D08_JYU_SYUKKAテーブル DBアクセス関数 "
    '========================================================================
    '　名称： 受注出荷履歴テーブルデータ件数取得
    '　機能： 対象の受注の出荷件数の最大数を取得する
    '========================================================================
    Private Function GetSyukkaNoMax(ByVal PI_KaisyaCd As String, ByVal PI_JDataNo As Integer,
                                   ByVal PI_JMeiSeq As Integer,
                                   ByRef PO_SyukkaNoMax As Integer,
                                   ByRef PO_SyukkaCnt As Integer,
                                   ByRef PO_ErrMsg As String) As Integer


        ' Returns 0 both on success and when the read reports Inv, so callers must rely on the
        ' outputs, which stay 0 in the Inv case, rather than on the return code alone.
        GetSyukkaNoMax = -255

        Dim ds As DataSet = Nothing

        Try

            ' Outputs are reset before the query so that every early exit leaves them at 0 instead
            ' of at the caller's previous values.
            PO_SyukkaNoMax = 0
            PO_SyukkaCnt = 0
            PO_ErrMsg = ""

            Dim Rtn As Com01Def.Com01Err
            Dim strSql As String = ""

            ' SELECT部
            strSql = ""
            strSql = strSql & "SELECT "
            ' MAX over no rows yields NULL, which ISNULL turns into 0. Example: shipment numbers
            ' 1, 2 and 4 give SYUKKA_NO_MAX 4 and SYUKKA_CNT 3, so the maximum can exceed the
            ' count when numbers have gaps.
            strSql = strSql & " ISNULL(MAX(JSR.SYUKKA_NO), 0) AS SYUKKA_NO_MAX, "
            ' COUNT never returns NULL, so the ISNULL here only keeps both columns in the same
            ' form; a line with no history returns 0.
            strSql = strSql & " ISNULL(COUNT(JSR.SYUKKA_NO), 0) AS SYUKKA_CNT "
            strSql = strSql & "FROM "
            strSql = strSql & " D08_JYU_SYUKKA AS JSR "

            'WHERE部
            strSql = strSql & "WHERE "
            strSql = strSql & " JSR.JDATA_NO = " & PI_JDataNo & " AND"
            strSql = strSql & " JSR.JMEI_SEQ = " & PI_JMeiSeq & " AND"
            strSql = strSql & " JSR.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ds = New DataSet
            ' This read goes through FK01.gcnnMain, whereas the lock and update functions here use
            ' m_Com01, and it takes no lock hint.
            Rtn = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")

            If Rtn <> Com01Def.Com01Err.Ok Then
                ' Inv is treated as "no history": return success with both outputs already 0.
                If Rtn = Com01Def.Com01Err.Inv Then
                    Return 0
                End If
                PO_ErrMsg = "受注出荷履歴の読み込みに失敗しました。"
                Exit Function
            End If

            'データ取得
            With ds.Tables(0).Rows(0)
                ' These assignments rely on Option Strict Off to convert the Object column values
                ' to Integer implicitly.
                PO_SyukkaNoMax = .Item("SYUKKA_NO_MAX")
                PO_SyukkaCnt = .Item("SYUKKA_CNT")
            End With
            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region

#Region "D06_JYU_HDテーブル DBアクセス関数 "
    ''' <summary>
    ''' 受注データヘッダデータ更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[in] 操作会社コード</param>
    ''' <param name="PI_JDataNo">[in] 対象の受注データNO</param>
    ''' <param name="PO_ErrMsg">[out] エラー時のメッセージ</param>
    ''' <returns>0=OK  0以外失敗</returns>
    Public Function Update_D06_JYU_HD(ByVal PI_KaisyaCd As String _
                                     , ByVal PI_JDataNo As Integer _
                                     , ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' -255 covers lock conflicts, other SQL errors, a missing row and exceptions; only a
        ' successful update of at least one row returns 0.
        Update_D06_JYU_HD = -255

        Try

            PO_ErrMsg = ""

            Dim Rtn As Com01Def.Com01Err
            Dim strSql As String = ""
            Dim tmpCnt As Integer

            strSql = ""
            strSql = strSql & "UPDATE D06_JYU_HD SET "
            ' Only the counter changes. Bumping it invalidates any counter read earlier by another
            ' terminal, so that terminal's Lock_D06_JYU_HD with its old value returns -100.
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            strSql = strSql & " JDATA_NO = " & PI_JDataNo & " AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' SQL発行
            Rtn = m_Com01.RunSql(strSql, tmpCnt)

            If Rtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            ElseIf Rtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データヘッダの更新に失敗しました。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            End If

            ' RunSql reports the affected row count in tmpCnt; zero means the header no longer
            ' exists, which is treated as a failure with its own message.
            If tmpCnt = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                Exit Function
            End If

            Update_D06_JYU_HD = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function
#End Region

#Region "D07_JYU_BDテーブル DBアクセス関数 "
    ''' <summary>
    ''' 受注データボディデータ更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[in] 操作会社コード</param>
    ''' <param name="PI_JDataNo">[in] 対象の受注データNO</param>
    ''' <param name="PI_JMeiSeq">[in] 対象の明細SEQ</param>
    ''' <param name="PI_SyukkaFl">[in] 出荷フラグ</param>
    ''' <param name="PI_MntYmd">[in] 処理日付(MNT_YMD CHG_YMD共通)</param>
    ''' <param name="PO_ErrMsg">[out] エラー時のメッセージ</param>
    ''' <returns>0=OK  0以外失敗</returns>
    ''' <remarks>主キー (JDATA_NO, JMEI_SEQ)</remarks>
    Public Function Update_D07_JYU_BD(ByVal PI_KaisyaCd As String _
                                     , ByVal PI_JDataNo As Integer _
                                     , ByVal PI_JMeiSeq As Integer _
                                     , ByVal PI_SyukkaFl As FKDef.genmSyukkaFl _
                                     , ByVal PI_MntYmd As String _
                                     , ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' Updates one order line identified by order number, line sequence and company, and fails
        ' when no row matches.
        Update_D07_JYU_BD = -255

        Try

            PO_ErrMsg = ""

            Dim Rtn As Com01Def.Com01Err
            Dim strSql As String = ""
            Dim tmpCnt As Integer

            strSql = ""
            strSql = strSql & "UPDATE D07_JYU_BD SET "
            ' The enum value is concatenated into the SQL as its numeric value, not its member
            ' name.
            strSql = strSql & " SYUKKA_FL = " & PI_SyukkaFl & ", "
            strSql = strSql & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            ' The operator recorded is the global gstrInpMan, not a parameter, and the same
            ' processing date is written to both MNT_YMD and CHG_YMD.
            strSql = strSql & " INPMAN = '" & gstrInpMan & "', "
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            strSql = strSql & " JDATA_NO = " & PI_JDataNo & " AND "
            strSql = strSql & " JMEI_SEQ = " & PI_JMeiSeq & " AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' SQL発行
            Rtn = m_Com01.RunSql(strSql, tmpCnt)

            If Rtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                            "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                Exit Function
            ElseIf Rtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データボディの更新に失敗しました。" & vbCrLf & _
                            "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                Exit Function
            End If

            ' A line that no longer exists leaves -255 with the "no data updated" message.
            If tmpCnt = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(受注データボディ　データNo[" & PI_JDataNo & "]　明細SEQ[" & PI_JMeiSeq & "])"
                Exit Function
            End If

            Update_D07_JYU_BD = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Each entry is the text "order number,line sequence". A sequence of 0 means every line of
    ''' that order. Pass one resets the matching lines to Mi, and pass two recomputes the flag for
    ''' the order's lines from the shipped quantities in D08_JYU_SYUKKA.
    ''' </summary>
    Private Function Update_D07_JYU_BD_SYUKKA_FL(ByVal PI_JDataMeiSeq As List(Of String), ByRef PO_ErrMsg As String) As Integer

        Update_D07_JYU_BD_SYUKKA_FL = -255


        Dim Rtn As Com01Def.Com01Err
        Dim StrSql As New StringBuilder
        Dim tmpCnt As Integer

        Try

            ' An empty list returns success right away without clearing PO_ErrMsg, so the caller's
            ' previous message stays in place.
            If PI_JDataMeiSeq.Count = 0 Then
                Update_D07_JYU_BD_SYUKKA_FL = 0
                Exit Function
            End If

            PO_ErrMsg = ""

            ' Pass one runs to completion for every entry before any recomputation. Resetting
            ' first means a line whose shipment rows have all been removed ends with Mi, because
            ' pass two only touches lines that still have D08 rows.
            For i As Integer = 0 To PI_JDataMeiSeq.Count - 1
                ' An entry without a comma or with non-numeric parts throws at tmp(1) or CInt,
                ' which the Catch turns into a message with the -255 code.
                Dim tmp() As String = PI_JDataMeiSeq(i).Split(","c)
                ' Setting Length to 0 empties the StringBuilder so each entry's statement starts
                ' fresh.
                StrSql.Length = 0
                StrSql.AppendLine("UPDATE D07_JYU_BD SET SYUKKA_FL =" & FKDef.genmSyukkaFl.Mi & " ")
                StrSql.AppendLine("WHERE ")
                StrSql.AppendLine("JDATA_NO =" & CInt(tmp(0)) & " AND  ")
                If CInt(tmp(1)) <> 0 Then
                    StrSql.AppendLine("JMEI_SEQ =" & CInt(tmp(1)) & " AND  ")
                End If
                ' This statement uses the global company code gstrKaiCd rather than a parameter.
                StrSql.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")

                ' SQL発行
                Rtn = m_Com01.RunSql(StrSql.ToString, tmpCnt)

                If Rtn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした(受注ボディ出荷区分の更新)"
                    Exit Function
                ElseIf Rtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "受注データボディの更新に失敗しました(受注ボディ出荷区分の更新)"
                    Exit Function
                End If

                ' In pass one, an entry that matches no line stops the whole function with -255,
                ' and any statements already run have taken effect.
                If tmpCnt = 0 Then
                    PO_ErrMsg = "更新データがありませんでした(受注ボディ出荷区分の更新)"
                    Exit Function
                End If
            Next

            ' Pass two filters only on the order number from each entry, so even "123,4"
            ' recomputes every line of order 123 that has shipment rows. Its row count is not
            ' checked, because an order with no shipments updates nothing.
            For i As Integer = 0 To PI_JDataMeiSeq.Count - 1
                Dim tmp() As String = PI_JDataMeiSeq(i).Split(","c)
                StrSql.Length = 0
                StrSql.AppendLine("UPDATE D07_JYU_BD SET SYUKKA_FL =S1.SYUKKA_FL ")
                StrSql.AppendLine("FROM D07_JYU_BD AS JB ")
                StrSql.AppendLine("INNER JOIN ( ")
                StrSql.AppendLine("SELECT  ")
                StrSql.AppendLine("JSR.KAISYA_CD, ")
                StrSql.AppendLine("JSR.JDATA_NO, ")
                StrSql.AppendLine("JSR.JMEI_SEQ, ")
                StrSql.AppendLine("JSR.URI_SUR, ")
                StrSql.AppendLine("D07.SUR, ")
                StrSql.AppendLine("CASE  ")
                ' CASE branches are tested in order and the first true one wins. Example: ordered
                ' SUR 10 with shipped total 4 gives 6 > 0, so Itibu; a shipped total of 10 or 12
                ' gives 0 or -2, so All.
                StrSql.AppendLine("WHEN (D07.SUR - JSR.URI_SUR) > 0  THEN " & FKDef.genmSyukkaFl.Itibu & " ")
                StrSql.AppendLine("WHEN (D07.SUR - JSR.URI_SUR) <= 0  THEN " & FKDef.genmSyukkaFl.All & " ")
                StrSql.AppendLine("WHEN (D07.SUR - JSR.URI_SUR) = D07.SUR  THEN " & FKDef.genmSyukkaFl.Mi & " ")
                StrSql.AppendLine("END AS SYUKKA_FL ")
                StrSql.AppendLine("FROM ( ")
                StrSql.AppendLine("SELECT  ")
                StrSql.AppendLine("D08.KAISYA_CD, ")
                StrSql.AppendLine("D08.JDATA_NO, ")
                StrSql.AppendLine("D08.JMEI_SEQ, ")
                ' The inner query totals URI_SUR per order line across all of its shipment rows
                ' before comparing with the ordered quantity.
                StrSql.AppendLine("ISNULL(SUM(D08.URI_SUR),0) AS URI_SUR ")
                StrSql.AppendLine("FROM D08_JYU_SYUKKA AS D08 ")
                StrSql.AppendLine("WHERE  ")
                StrSql.AppendLine("D08.JDATA_NO =" & CInt(tmp(0)) & " AND  ")
                StrSql.AppendLine("D08.KAISYA_CD ='" & gstrKaiCd & "' ")
                StrSql.AppendLine("GROUP BY  ")
                ' The grouping yields one row per company, order and line, so the join back to
                ' D07_JYU_BD matches each order line at most once.
                StrSql.AppendLine("D08.KAISYA_CD,D08.JDATA_NO,D08.JMEI_SEQ) AS JSR ")
                StrSql.AppendLine("INNER JOIN D07_JYU_BD AS D07 ON ")
                StrSql.AppendLine("D07.JDATA_NO = JSR.JDATA_NO AND  ")
                StrSql.AppendLine("D07.JMEI_SEQ = JSR.JMEI_SEQ AND  ")
                ' S1 pairs each shipped total with the line's ordered quantity, and the outer join
                ' on all three keys writes the computed flag back to that same line.
                StrSql.AppendLine("D07.KAISYA_CD='" & gstrKaiCd & "') AS S1 ON ")
                StrSql.AppendLine("S1.JDATA_NO = JB.JDATA_NO AND  ")
                StrSql.AppendLine("S1.JMEI_SEQ = JB.JMEI_SEQ  AND  ")
                StrSql.AppendLine("S1.KAISYA_CD =JB.KAISYA_CD ")

                ' SQL発行
                Rtn = m_Com01.RunSql(StrSql.ToString, tmpCnt)

                ' Only lock conflicts and SQL errors fail this pass.
                If Rtn = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした(受注ボディ出荷区分の更新)"
                    Exit Function
                ElseIf Rtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "受注データボディの更新に失敗しました(受注ボディ出荷区分の更新)"
                    Exit Function
                End If
            Next

            ' Success is reached only after both passes have run for every entry.
            Update_D07_JYU_BD_SYUKKA_FL = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' 受注ヘッダデータの総値引き行の出荷ﾌﾗｸﾞ更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[in] 操作会社コード</param>
    ''' <param name="PI_JDataNo">[in] 対象の受注データNO</param>
    ''' <param name="PI_MntYmd">[in] 処理日付(MNT_YMD CHG_YMD共通)</param>
    ''' <param name="PO_ErrMsg">[out] エラー時のメッセージ</param>
    ''' <returns>0=OK  0以外失敗</returns>
    ''' <remarks>主キー (JDATA_NO)</remarks>
    Public Function Update_D07_JYU_BD_FooterNebiki(ByVal PI_KaisyaCd As String _
                                     , ByVal PI_JDataNo As Integer _
                                     , ByVal PI_MntYmd As String _
                                     , ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' Sets the shipment flag on the order's footer discount lines, which are the lines whose
        ' LINE_NO falls in the range fixed by two global constants.
        Update_D07_JYU_BD_FooterNebiki = -255

        Try

            PO_ErrMsg = ""

            Dim Rtn As Com01Def.Com01Err
            Dim strSql As String = ""
            Dim tmpCnt As Integer

            ' 受注ボディ(総値引行)・受注出荷ヘッダの対象受注を条件にしてカウントが１以上ならば「出荷あり」以外なら「出荷なし」

            strSql = ""
            strSql = strSql & "UPDATE D07_JYU_BD SET "
            ' The flag is All when any D08_JYU_SYUKKA row exists for this order number and Mi
            ' otherwise; partial shipment does not apply to these lines.
            strSql = strSql & " SYUKKA_FL = (CASE WHEN EXISTS (SELECT JDATA_NO FROM D08_JYU_SYUKKA WHERE JDATA_NO = " & PI_JDataNo & ") THEN " & FKDef.genmSyukkaFl.All & " ELSE " & FKDef.genmSyukkaFl.Mi & " END), "
            strSql = strSql & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql = strSql & " INPMAN = '" & gstrInpMan & "', "
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            strSql = strSql & " JDATA_NO = " & PI_JDataNo & " AND "
            ' The range is half-open: gunyNEBIKI_LAST_LINE_NO is included and gunyTAX_LAST_LINE_NO
            ' is excluded.
            strSql = strSql & " (LINE_NO >= " & gunyNEBIKI_LAST_LINE_NO & " AND LINE_NO < " & gunyTAX_LAST_LINE_NO & ") AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' SQL発行
            Rtn = m_Com01.RunSql(strSql, tmpCnt)

            ' Only lock conflicts and SQL errors are failures here; tmpCnt is not checked, so an
            ' order with no lines in the discount range still succeeds.
            If Rtn = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。（総値引き行の出荷ﾌﾗｸﾞ更新）" & vbCrLf & _
                            "(受注データボディ　データNo[" & PI_JDataNo & "])"
                Exit Function
            ElseIf Rtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注データボディの更新に失敗しました。（総値引き行の出荷ﾌﾗｸﾞ更新）" & vbCrLf & _
                            "(受注データボディ　データNo[" & PI_JDataNo & "])"
                Exit Function
            End If

            ' Success means the statement ran, whether or not any lines matched the range.
            Update_D07_JYU_BD_FooterNebiki = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

#End Region

End Class
