' Guards changes to customer rows in M32_TOKSK. It takes update locks on a customer row or on the
' rows that bill to it, checks whether a customer code is still referenced before deletion, and
' checks that accounting sub-codes are not shared with another active parent customer. Every
' method builds a SQL string filtered by KAISYA_CD = FK01.gstrKaiCd and runs it through
' m_Com01.ExecuteAdapter into a new DataSet. It then maps the returned Com01Err (Ok when rows come
' back, Inv when none do) to an integer result and a message in PO_ErrMsg. Results start at -255
' and are overwritten only on recognised outcomes, so an exception or unhandled status comes back
' as -255.
Option Strict On
Option Explicit On
Imports FKCOM.Util
Imports FKCOM.Db

Partial Public Class CLS_M32_Toksk

    ''' <summary>
    ''' 得意先マスタ自己レコードロック
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Cd As String, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByVal PI_OldCnter As Integer = -1) As Integer

        '戻値　==0:ロック成功　＜0:ロック失敗
        Dim strSQL As String   'SQL文字列
        ' Starts as Nothing so the Finally block can tell whether a DataSet was ever created.
        Dim ds As DataSet = Nothing  'DataSet
        Dim Com01Err As Com01Def.Com01Err   'Com01の戻値
        Dim iRet As Integer    '戻値
        Const FCT_NAME_JPN As String = "得意先マスタ"  'ファンクション日本語名
        Const FCT_NAME As String = ""  'ファンクション名
        Const TBL_NAME As String = ""  'テーブル名

        ' Locks the customer row for PI_Cd and, when PI_OldCnter is supplied, confirms its CNTER
        ' still matches the value the caller read earlier. Returns 0 on success, -100 on a counter
        ' mismatch and -150 when the row is gone. A lock conflict, any other status or an
        ' exception returns -255.
        Try
            '初期処理
            PO_ErrMsg = ""              'エラーメッセージ初期化
            iRet = -255                 '戻値初期化（異常終了）

            strSQL = ""              'ＳＱＬ文字列の初期化
            ' WITH (UPDLOCK) makes SQL Server hold an update lock on the selected row until the
            ' enclosing transaction ends, so other sessions asking for the same lock must wait
            ' until then; outside a transaction the lock lasts only for this statement.
            strSQL = "SELECT CNTER FROM M32_TOKSK WITH (UPDLOCK) "
            strSQL = strSQL & " WHERE "
            ' Single quotes in the code are doubled so the value stays inside the literal, e.g.
            ' A'1 becomes 'A''1'.
            strSQL = strSQL & " TOKSK_CD = '" & Replace(PI_Cd, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'DataSetに読込み
            ds = New DataSet()
            ' Ok is treated as a returned row and Inv as no row, which is why the Ok branch below
            ' reads Rows(0) directly.
            Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok                           '成功？
                    ' -1 is the default and means no counter check. A caller passing the CNTER it
                    ' loaded earlier gets an optimistic check, e.g. loaded 5, now 6 after another
                    ' save, so -100 is returned even though the row lock itself was taken.
                    If PI_OldCnter <> -1 Then
                        If CInt(ds.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(" & FCT_NAME_JPN & "　" & "得意先コード[" & PI_Cd & "]" & ")"
                            iRet = -100
                            ' Exit Try skips the success label, leaving iRet at -100; the Finally
                            ' block still disposes the DataSet.
                            Exit Try
                        End If
                    End If
                    ' Jumps past the Exit Try below to the success block, the only path in this
                    ' method that sets 0.
                    GoTo LockMyRecEndProc
                Case Com01Def.Com01Err.Inv                          '該当レコードが存在しない？
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(" & FCT_NAME_JPN & "　" & "得意先コード[" & PI_Cd & "]" & ")"
                    iRet = -150
                ' A lock conflict only sets the message; iRet keeps its -255 start value, the same
                ' as Case Else, so callers can tell these two apart only by the text.
                Case Com01Def.Com01Err.LockErr                          '排他エラー？
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(" & FCT_NAME_JPN & "　" & "得意先コード[" & PI_Cd & "]" & ")"
                Case Else
                    PO_ErrMsg = FCT_NAME_JPN & "のロックに失敗しました。"               '失敗
                    PO_ErrMsg = PO_ErrMsg & "(" & FCT_NAME_JPN & "　" & "得意先コード[" & PI_Cd & "]" & ")"
            End Select

            ' Every non-success branch ends here, so the iRet value each one set is what gets
            ' returned.
            Exit Try                                            '終了

            '終了処理
LockMyRecEndProc:
            '成功
            ds.Dispose()
            ' Clearing the variable after disposing keeps the Finally block from disposing it a
            ' second time.
            ds = Nothing
            iRet = 0

        Catch ex As Exception                               'エラー発生時
            ' GetFrame(0) is this method's own frame, so the message ends with the declaring class
            ' and method name; iRet stays at -255 on this path.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString() & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' Errors from Dispose are swallowed so cleanup cannot replace the result or message
            ' already set.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' 得意先マスタ請求先レコードロック
    ''' </summary>
    Public Function FncLockChildRec(ByVal PI_SeqskCd As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        '戻値　==0:ロック成功　＜0:ロック失敗
        Dim strSQL As String   'SQL文字列
        Dim ds As DataSet = Nothing  'DataSet
        Dim Com01Err As Com01Def.Com01Err   'Com01の戻値
        Dim iRet As Integer    '戻値
        Const FCT_NAME_JPN As String = "得意先マスタ"  'ファンクション日本語名
        Const FCT_NAME As String = ""  'ファンクション名
        Const TBL_NAME As String = ""  'テーブル名

        ' Locks every other customer row whose billing code SEQSK_CD is PI_SeqskCd. Returns 0 when
        ' at least one such row was locked and 15 with an empty message when none exists. A lock
        ' conflict, other status or exception returns -255 with a message.
        Try
            '初期処理
            PO_ErrMsg = ""              'エラーメッセージ初期化
            iRet = -255                 '戻値初期化（異常終了）
            ' Trimming means trailing spaces in the argument do not affect the match; FncLockMyRec
            ' uses its code as given.
            PI_SeqskCd = PI_SeqskCd.Trim

            strSQL = ""              'ＳＱＬ文字列の初期化
            strSQL = "SELECT CNTER FROM M32_TOKSK WITH (UPDLOCK) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND "
            ' The row whose own code equals the billing code is the billing customer itself, which
            ' FncLockMyRec can lock by TOKSK_CD, so it is left out here.
            strSQL = strSQL & " TOKSK_CD <> '" & Replace(PI_SeqskCd, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'DataSetに読込み
            ds = New DataSet()
            ' No CNTER comparison follows, so the selected column serves only to take the locks on
            ' the matching rows.
            Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok                           '成功？
                    GoTo LockChildRecEndProc
                Case Com01Def.Com01Err.Inv                          '該当レコードが存在しない？
                    ' Having no child rows is not a lock failure, so a positive value comes back
                    ' instead of a negative one; callers testing for a result below 0 treat it as
                    ' success, callers testing for exactly 0 do not.
                    iRet = 15
                Case Com01Def.Com01Err.LockErr                          '排他エラー？
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(" & FCT_NAME_JPN & "　" & "請求先コード[" & PI_SeqskCd & "]" & ")"
                Case Else
                    PO_ErrMsg = FCT_NAME_JPN & "のロックに失敗しました。"               '失敗
                    PO_ErrMsg = PO_ErrMsg & "(" & FCT_NAME_JPN & "　" & "請求先コード[" & PI_SeqskCd & "]" & ")"
            End Select

            Exit Try                                            '終了

            '終了処理
LockChildRecEndProc:
            '成功
            ds.Dispose()
            ds = Nothing
            iRet = 0

        Catch ex As Exception                               'エラー発生時
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString() & vbCrLf & .GetMethod.Name
            End With
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' 削除チェック
    ''' </summary>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, _
                                     ByRef PO_ErrMsg As String) As Integer
        '戻値　＜0:   使用中、エラー発生
        '戻値　==0:   正常終了（未使用）

        Dim strSQL As String        'SQL文字列
        Dim ds As DataSet = Nothing  'DataSet
        Dim Com01Err As Com01Def.Com01Err   'Com01の戻値
        Dim iRet As Integer         '戻値   
        Dim MyDeleteCheck As typDelCheck
        Dim DeleteCheck As New List(Of typDelCheck)

        ' Returns 0 only when PI_DelCd is referenced by none of the listed tables and is not the
        ' billing code of any other customer. A found reference and a query failure both return
        ' -255; PO_ErrMsg tells them apart.
        Try
            '初期処理
            PO_ErrMsg = ""              'エラーメッセージ初期化
            iRet = -255                 '戻値初期化（異常終了）


            '納入先マスタのチェック
            MyDeleteCheck = New typDelCheck ' クリア
            ' Each entry gives the table to search, its display name for the message, and the
            ' column that holds the customer code.
            MyDeleteCheck.SetValue("M33_NOUNYUSAKI", "納入先マスタ", "TOKSK_CD")
            DeleteCheck.Add(MyDeleteCheck)

            '仕入先マスタのチェック
            MyDeleteCheck = New typDelCheck ' クリア
            MyDeleteCheck.SetValue("M42_SIRSK", "仕入先マスタ", "SOUSAI_TOKSK_CD")
            DeleteCheck.Add(MyDeleteCheck)

            '商品マスタのチェック
            MyDeleteCheck = New typDelCheck ' クリア
            MyDeleteCheck.SetValue("M52_HIN", "商品マスタ", "TOKSK_CD")
            DeleteCheck.Add(MyDeleteCheck)

            '見積データのチェック
            MyDeleteCheck = New typDelCheck ' クリア
            MyDeleteCheck.SetValue("D01_MIT_HD", "見積データ", "TOKSK_CD")
            DeleteCheck.Add(MyDeleteCheck)

            '受注データのチェック
            MyDeleteCheck = New typDelCheck ' クリア
            MyDeleteCheck.SetValue("D06_JYU_HD", "受注データ", "TOKSK_CD")
            DeleteCheck.Add(MyDeleteCheck)

            '売上データのチェック
            MyDeleteCheck = New typDelCheck ' クリア
            MyDeleteCheck.SetValue("D11_URI_HD", "売上データ", "TOKSK_CD")
            DeleteCheck.Add(MyDeleteCheck)

            ' Sales headers are checked twice, once by customer column and once by billing column,
            ' because either can hold this code; payment headers below follow the same pattern.
            MyDeleteCheck = New typDelCheck ' クリア
            MyDeleteCheck.SetValue("D11_URI_HD", "売上データ", "SEQSK_CD")
            DeleteCheck.Add(MyDeleteCheck)

            '入金データのチェック
            MyDeleteCheck = New typDelCheck ' クリア
            MyDeleteCheck.SetValue("D71_NYUKN_HD", "入金データ", "TOKSK_CD")
            DeleteCheck.Add(MyDeleteCheck)

            MyDeleteCheck = New typDelCheck ' クリア
            MyDeleteCheck.SetValue("D71_NYUKN_HD", "入金データ", "SEQSK_CD")
            DeleteCheck.Add(MyDeleteCheck)

            ' チェックのためdsを使用 以降dsClose不要
            For di As Integer = 0 To (DeleteCheck.Count - 1)
                '初期処理
                strSQL = ""
                ' Builds one query per entry in list order, e.g. SELECT TOKSK_CD FROM
                ' M33_NOUNYUSAKI WHERE TOKSK_CD = 'C01' AND KAISYA_CD = the current company value.
                strSQL = "SELECT "
                strSQL = strSQL & DeleteCheck.Item(di).ColNm & " FROM " & DeleteCheck.Item(di).tblNm & " WHERE "
                strSQL = strSQL & DeleteCheck.Item(di).ColNm & " = '" & Replace(PI_DelCd, "'", "''") & "' "
                strSQL = strSQL & "AND  KAISYA_CD = '" & FK01.gstrKaiCd & "' "
                'DataSetに読込み
                ds = New DataSet()
                Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")

                Select Case Com01Err
                    Case Com01Def.Com01Err.Ok
                        ' The first table that returns a row stops the scan, so only its display
                        ' name appears in the message. E.g. a customer that appears only as
                        ' SEQSK_CD in sales data passes the first six checks and is stopped by the
                        ' seventh.
                        PO_ErrMsg = "この得意先は" & DeleteCheck.Item(di).tblJpnNm & "で得意先または請求先として使用されているため削除できません(得意先コード[" & PI_DelCd & "])"             '使用中
                        Exit Try                                            '終了
                    ' No row referenced the code in this table, so the loop moves on to the next
                    ' entry.
                    Case Com01Def.Com01Err.Inv
                        '正常（未使用）
                    Case Else
                        PO_ErrMsg = DeleteCheck.Item(di).tblJpnNm & "での使用チェックに失敗しました(得意先コード[" & PI_DelCd & "])"       '失敗
                        Exit Try                                            '終了
                End Select

                ' Each iteration creates a new DataSet, so the current one is disposed before the
                ' next query replaces it.
                ds.Dispose()
            Next

            strSQL = ""
            strSQL = "SELECT TOKSK_CD, TOKSK_NM1 FROM M32_TOKSK "
            ' Finds other customers that name this code as their billing customer; the code's own
            ' row is excluded, so a row whose billing code is its own code does not block deleting
            ' it.
            strSQL = strSQL & " WHERE SEQSK_CD = '" & Replace(PI_DelCd, "'", "''") & "' AND TOKSK_CD <>  '" & Replace(PI_DelCd, "'", "''") & "'"
            strSQL = strSQL & " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'DataSetに読込み
            ds = New DataSet()
            Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok
                    ' Only the first returned row is named in the message, even when several
                    ' customers bill to this code.
                    PO_ErrMsg = "この得意先は" & CStr(ds.Tables(0).Rows(0)("TOKSK_CD")) & " " & CStr(ds.Tables(0).Rows(0)("TOKSK_NM1")) & "で請求先に指定されているため削除できません(得意先コード[" & PI_DelCd & "])"             '使用中
                    Exit Try                                            '終了
                Case Com01Def.Com01Err.Inv
                    '正常（未使用）
                Case Else
                    PO_ErrMsg = "請求先使用チェックに失敗しました(得意先コード[" & PI_DelCd & "])"       '失敗
                    Exit Try                                            '終了
            End Select

            ds.Dispose()

            '終了処理
            '成功
            iRet = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString() & vbCrLf & .GetMethod.Name
            End With
        End Try

        Return iRet

    End Function
    ''' <summary>
    ''' 階層使用チェック
    ''' </summary>
    Public Function FncCheckOyaSiyo(ByRef PI_TokskCd As String, _
                                      ByRef PO_SiyoTokskCdRm As String, _
                                      ByRef PO_ErrMsg As String) As Integer
        '戻値　<0:重複あり(-100)　==0:重複なし(0)　=>0:エラー終了(-255)

        Const FCT_NAME_JPN As String = "得意先マスタ"           'ファンクション日本語名
        Const FCT_NAME As String = ""                       'ファンクション名
        Const TBL_NAME As String = ""                       'テーブル名

        Dim iRet As Integer                                 '戻値
        Dim ds As DataSet = Nothing                         'DataSet
        Dim Com01Err As Com01Def.Com01Err                   '関数の戻値
        Dim sb As New System.Text.StringBuilder             'SQL 

        ' Looks for any other customer whose billing code SEQSK_CD equals PI_TokskCd. Returns -100
        ' with the lowest such code and its TOKSK_RM in PO_SiyoTokskCdRm, 0 when none exists, and
        ' -255 on failure. PO_SiyoTokskCdRm is written only on the -100 path and keeps the
        ' caller's value otherwise.
        Try
            '初期処理
            PO_ErrMsg = ""                                  'エラーメッセージ初期化
            iRet = -255                                     '戻値初期化（異常終了）

            '文字列の作成
            sb.Length = 0
            sb.AppendLine("SELECT")
            sb.AppendLine(" TOKSK_CD, TOKSK_RM ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" M32_TOKSK ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" TOKSK_CD <> " & "'" & Replace(PI_TokskCd, "'", "''") & "' AND ")
            sb.AppendLine(" SEQSK_CD = " & "'" & Replace(PI_TokskCd, "'", "''") & "' AND ")
            sb.AppendLine(" KAISYA_CD = " & "'" & FK01.gstrKaiCd & "' ")
            ' Ordering by TOKSK_CD makes Rows(0) the lowest matching code, so the reported
            ' customer is repeatable. E.g. if C003 and C001 both bill to C010, the result is C001
            ' followed by " : " and C001's TOKSK_RM.
            sb.AppendLine("ORDER BY TOKSK_CD ")

            'SQL文の実行
            ds = New DataSet()
            Com01Err = m_Com01.ExecuteAdapter(sb.ToString(), ds, "")
            Select Case Com01Err
                Case Com01Def.Com01Err.Ok
                    ' CStr on a database null raises an exception, which the Catch turns into -255
                    ' with the exception text in PO_ErrMsg.
                    PO_SiyoTokskCdRm = CStr(ds.Tables(0).Rows(0)("TOKSK_CD")) & " : " & CStr(ds.Tables(0).Rows(0)("TOKSK_RM"))
                    iRet = -100
                    Exit Try                                            '終了
                Case Com01Def.Com01Err.Inv
                    '正常（未使用）
                Case Else
                    PO_ErrMsg = PI_TokskCd & "を請求先に使用しているデータの取得に失敗しました"    '失敗
                    Exit Try                                            '終了
            End Select

            '終了処理
            '成功
            iRet = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString() & vbCrLf & .GetMethod.Name
            End With
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' 弥生補助コードの重複チェック
    ''' </summary>
    Public Function FncCheckYayoiHjo(ByRef PI_TokskCd As String, _
                                       ByRef PI_Hjo As String, _
                                       ByRef PO_SiyoTokskCdRm As String, _
                                       ByRef PO_ErrMsg As String) As Integer
        '戻値　<0:重複あり(-100)　==0:重複なし(0)　=>0:エラー終了(-255)

        Const FCT_NAME_JPN As String = "相手先マスタ"       'ファンクション日本語名
        Const FCT_NAME As String = ""                       'ファンクション名
        Const TBL_NAME As String = ""                       'テーブル名

        Dim iRet As Integer                                 '戻値
        Dim strSQL As String                                'SQL文字列
        Dim ds As DataSet = Nothing                         'DataSet
        Dim Com01Err As Com01Def.Com01Err                   '関数の戻値

        ' Checks that PI_Hjo is not already used as YAYOI_HJO by another customer with OYA_FL = 1
        ' and SIYO_KBN = 1. Returns 0 when the value is unchanged or unused and -100 with the
        ' first clashing customer in PO_SiyoTokskCdRm. A failure returns -255 with a message.
        Try
            '初期処理
            PO_SiyoTokskCdRm = ""                           'メッセージ初期化
            PO_ErrMsg = ""                                  'メッセージ初期化
            iRet = -255                                     '戻値初期化（異常終了）

            '****************************************************************************************
            '更新前の値と同じならば、重複なし(0) 異なれば次へ
            '****************************************************************************************
            '文字列の作成
            strSQL = ""
            ' The first step reads the value already stored for this customer, so an edit that
            ' keeps the same sub-code skips the duplicate search entirely.
            strSQL = strSQL & "SELECT YAYOI_HJO " & _
                              "FROM M32_TOKSK " & _
                              "WHERE " & _
                                " TOKSK_CD = " & "'" & Replace(PI_TokskCd, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'SQL文の実行
            ds = New DataSet()
            Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok                           '成功
                    ' Both sides are trimmed, e.g. input "100 " against stored "100" counts as
                    ' unchanged and returns 0 without the second query.
                    If PI_Hjo.Trim() = CStr(ds.Tables(0).Rows(0)("YAYOI_HJO")).Trim Then
                        '同じならば、重複なし(0)
                        iRet = 0
                        Exit Try                                       '終了
                    Else
                        '異なれば、次へ
                    End If
                ' No stored row for this customer, as when it is being registered for the first
                ' time, so the duplicate search runs.
                Case Com01Def.Com01Err.Inv
                    '該当なしならば、次へ
                Case Else
                    PO_ErrMsg = "弥生補助の登録前の値取得に失敗しました"     'エラー
                    Exit Try                                            '終了
            End Select

            ' Disposed here because ds is reassigned below; the Finally block disposes whichever
            ' DataSet ds holds last.
            ds.Dispose()

            '****************************************************************************************
            '重複チェック
            '****************************************************************************************
            '文字列の作成
            strSQL = ""
            strSQL = strSQL & "SELECT"

            strSQL = strSQL & " TOKSK_CD, TOKSK_RM "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " M32_TOKSK "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TOKSK_CD <> " & "'" & Replace(PI_TokskCd, "'", "''") & "' AND "
            ' Only rows with OYA_FL = 1 and SIYO_KBN = 1 count as clashes, so the same value on a
            ' row with other flag values is allowed; the edited customer is excluded so it never
            ' clashes with itself.
            strSQL = strSQL & " OYA_FL = " & 1 & " AND "
            strSQL = strSQL & " SIYO_KBN = " & 1 & " AND "
            ' Unlike the first step's trimmed comparison, PI_Hjo goes to Com06.Com06_ForSql as
            ' given, so the match here depends on what that helper returns for it.
            strSQL = strSQL & " YAYOI_HJO = " & "'" & Com06.Com06_ForSql(PI_Hjo, False) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strSQL = strSQL & "ORDER BY TOKSK_CD "

            'SQL文の実行
            ds = New DataSet()
            Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")
            Select Case Com01Err
                Case Com01Def.Com01Err.Ok                           '成功
                    ' With ORDER BY TOKSK_CD the reported clash is the lowest matching customer
                    ' code, formatted as the code, " : ", then TOKSK_RM.
                    PO_SiyoTokskCdRm = CStr(ds.Tables(0).Rows(0)("TOKSK_CD")) & " : " & CStr(ds.Tables(0).Rows(0)("TOKSK_RM"))
                    iRet = -100
                    Exit Try                                       '終了
                Case Com01Def.Com01Err.Inv
                    ' No other qualifying row holds the value, so the new or changed sub-code is
                    ' accepted.
                    iRet = 0
                    Exit Try                                       '終了
                Case Else
                    PO_ErrMsg = "弥生補助の重複データ取得に失敗しました"     'エラー
                    Exit Try                                            '終了
            End Select

        Catch ex As Exception                               'エラー発生時
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString() & vbCrLf & .GetMethod.Name
            End With
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRet

    End Function
    ''' <summary>
    ''' 奉行取引先コードの重複チェック
    ''' </summary>
    Public Function FncCheckBugyoTorisk(ByRef PI_TokskCd As String, _
                                       ByRef PI_Torisk As String, _
                                       ByRef PO_SiyoTokskCdRm As String, _
                                       ByRef PO_ErrMsg As String) As Integer
        '戻値　<0:重複あり(-100)　==0:重複なし(0)　=>0:エラー終了(-255)

        Const FCT_NAME_JPN As String = "相手先マスタ"       'ファンクション日本語名
        Const FCT_NAME As String = ""                       'ファンクション名
        Const TBL_NAME As String = ""                       'テーブル名

        Dim iRet As Integer                                 '戻値
        Dim strSQL As String                                'SQL文字列
        Dim ds As DataSet = Nothing                         'DataSet
        Dim Com01Err As Com01Def.Com01Err                   '関数の戻値

        ' Runs the same two steps as FncCheckYayoiHjo with BUGYO_TORISK as the column and
        ' PI_Torisk as the value. An unchanged stored value returns 0 at once; otherwise other
        ' rows with OYA_FL = 1 and SIYO_KBN = 1 are searched, giving -100, 0 or -255.
        Try
            '初期処理
            PO_SiyoTokskCdRm = ""                           'メッセージ初期化
            PO_ErrMsg = ""                                  'メッセージ初期化
            iRet = -255                                     '戻値初期化（異常終了）

            '****************************************************************************************
            '更新前の値と同じならば、重複なし(0) 異なれば次へ
            '****************************************************************************************
            '文字列の作成
            strSQL = ""
            strSQL = strSQL & "SELECT BUGYO_TORISK " & _
                              "FROM M32_TOKSK " & _
                              "WHERE " & _
                                " TOKSK_CD = " & "'" & Replace(PI_TokskCd, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'SQL文の実行
            ds = New DataSet()
            Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok                           '成功
                    ' Trimmed comparison, e.g. stored "T01" and input " T01" count as the same
                    ' value, so the method returns 0 without checking other customers.
                    If PI_Torisk.Trim() = CStr(ds.Tables(0).Rows(0)("BUGYO_TORISK")).Trim Then
                        '同じならば、重複なし(0)
                        iRet = 0
                        Exit Try                                       '終了
                    Else
                        '異なれば、次へ
                    End If
                Case Com01Def.Com01Err.Inv
                    '該当なしならば、次へ
                Case Else
                    ' A failed read of the stored value stops here with -255; the duplicate search
                    ' is not attempted.
                    PO_ErrMsg = "奉行取引先の登録前の値取得に失敗しました"     'エラー
                    Exit Try                                            '終了
            End Select

            ds.Dispose()

            '****************************************************************************************
            '重複チェック
            '****************************************************************************************
            '文字列の作成
            strSQL = ""
            strSQL = strSQL & "SELECT"

            strSQL = strSQL & " TOKSK_CD, TOKSK_RM "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " M32_TOKSK "
            strSQL = strSQL & "WHERE "
            ' Excludes the customer being edited, so only other rows can be reported as holding
            ' the same value.
            strSQL = strSQL & " TOKSK_CD <> " & "'" & Replace(PI_TokskCd, "'", "''") & "' AND "
            strSQL = strSQL & " OYA_FL = " & 1 & " AND "
            strSQL = strSQL & " SIYO_KBN = " & 1 & " AND "
            strSQL = strSQL & " BUGYO_TORISK = " & "'" & Com06.Com06_ForSql(PI_Torisk, False) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strSQL = strSQL & "ORDER BY TOKSK_CD "

            'SQL文の実行
            ds = New DataSet()
            Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")
            Select Case Com01Err
                Case Com01Def.Com01Err.Ok                           '成功
                    PO_SiyoTokskCdRm = CStr(ds.Tables(0).Rows(0)("TOKSK_CD")) & " : " & CStr(ds.Tables(0).Rows(0)("TOKSK_RM"))
                    ' -100 signals a clash; PO_ErrMsg stays empty and the clashing customer is
                    ' given only in PO_SiyoTokskCdRm.
                    iRet = -100
                    Exit Try                                       '終了
                Case Com01Def.Com01Err.Inv
                    iRet = 0
                    Exit Try                                       '終了
                Case Else
                    PO_ErrMsg = "奉行取引先の重複データ取得に失敗しました"     'エラー
                    Exit Try                                            '終了
            End Select

        Catch ex As Exception                               'エラー発生時
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString() & vbCrLf & .GetMethod.Name
            End With
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' 大蔵大臣補助コードの重複チェック
    ''' </summary>
    Public Function FncCheckDaijinHjo(ByRef PI_TokskCd As String, _
                                       ByRef PI_Hjo As String, _
                                       ByRef PO_SiyoTokskCdRm As String, _
                                       ByRef PO_ErrMsg As String) As Integer
        '戻値　<0:重複あり(-100)　==0:重複なし(0)　=>0:エラー終了(-255)

        Const FCT_NAME_JPN As String = "相手先マスタ"       'ファンクション日本語名
        Const FCT_NAME As String = ""                       'ファンクション名
        Const TBL_NAME As String = ""                       'テーブル名

        Dim iRet As Integer                                 '戻値
        Dim strSQL As String                                'SQL文字列
        Dim ds As DataSet = Nothing                         'DataSet
        Dim Com01Err As Com01Def.Com01Err                   '関数の戻値

        ' Same two-step check as the other sub-code methods, here for DAIJIN_HJO with PI_Hjo as
        ' the value.
        Try
            '初期処理
            PO_SiyoTokskCdRm = ""                           'メッセージ初期化
            PO_ErrMsg = ""                                  'メッセージ初期化
            iRet = -255                                     '戻値初期化（異常終了）

            '****************************************************************************************
            '更新前の値と同じならば、重複なし(0) 異なれば次へ
            '****************************************************************************************
            '文字列の作成
            strSQL = ""
            strSQL = strSQL & "SELECT DAIJIN_HJO " & _
                              "FROM M32_TOKSK " & _
                              "WHERE " & _
                                " TOKSK_CD = " & "'" & Replace(PI_TokskCd, "'", "''") & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

            'SQL文の実行
            ds = New DataSet()
            Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok                           '成功
                    ' Equal after trimming means this customer's sub-code was not changed, so no
                    ' other row needs to be checked.
                    If PI_Hjo.Trim() = CStr(ds.Tables(0).Rows(0)("DAIJIN_HJO")).Trim Then
                        '同じならば、重複なし(0)
                        iRet = 0
                        Exit Try                                       '終了
                    Else
                        '異なれば、次へ
                    End If
                ' No stored row, so the value is treated as changed and checked against other
                ' customers.
                Case Com01Def.Com01Err.Inv
                    '該当なしならば、次へ
                Case Else
                    PO_ErrMsg = "大蔵大臣補助の登録前の値取得に失敗しました"     'エラー
                    Exit Try                                            '終了
            End Select

            ds.Dispose()

            '****************************************************************************************
            '重複チェック
            '****************************************************************************************
            '文字列の作成
            strSQL = ""
            strSQL = strSQL & "SELECT"

            strSQL = strSQL & " TOKSK_CD, TOKSK_RM "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " M32_TOKSK "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " TOKSK_CD <> " & "'" & Replace(PI_TokskCd, "'", "''") & "' AND "
            strSQL = strSQL & " OYA_FL = " & 1 & " AND "
            strSQL = strSQL & " SIYO_KBN = " & 1 & " AND "
            ' Other customers qualify only when OYA_FL and SIYO_KBN are both 1, the same filter
            ' the other two sub-code checks use.
            strSQL = strSQL & " DAIJIN_HJO = " & "'" & Com06.Com06_ForSql(PI_Hjo, False) & "' AND "
            strSQL = strSQL & " KAISYA_CD = '" & FK01.gstrKaiCd & "' "
            strSQL = strSQL & "ORDER BY TOKSK_CD "

            'SQL文の実行
            ds = New DataSet()
            Com01Err = m_Com01.ExecuteAdapter(strSQL, ds, "")
            Select Case Com01Err
                Case Com01Def.Com01Err.Ok                           '成功
                    PO_SiyoTokskCdRm = CStr(ds.Tables(0).Rows(0)("TOKSK_CD")) & " : " & CStr(ds.Tables(0).Rows(0)("TOKSK_RM"))
                    iRet = -100
                    Exit Try                                       '終了
                Case Com01Def.Com01Err.Inv
                    ' No other qualifying customer holds the value; besides the unchanged case,
                    ' this is the only path that returns 0.
                    iRet = 0
                    Exit Try                                       '終了
                Case Else
                    PO_ErrMsg = "大蔵大臣補助の重複データ取得に失敗しました"     'エラー
                    Exit Try                                            '終了
            End Select

        Catch ex As Exception                               'エラー発生時
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString() & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' Cleanup runs on every exit, including the early Exit Try returns above.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRet

    End Function

End Class
