' Provides the database helpers for goods-receipt processing: row locks on the purchase-order,
' sales-order, sales, purchase and supplier tables, a lookup of the highest receipt number for one
' order line, updates that raise a row's CNTER, and the insert into the receipt history table
' D23_HTU_NYUUKA. Each lock method reads CNTER with an UPDLOCK hint. When the caller passes the
' CNTER it read earlier, the lock rejects the row if that value has changed since. Each update
' adds one to CNTER, so a later lock that passes the old value fails. Every method returns 0 on
' success and a negative code otherwise, puts the reason in PO_ErrMsg, and sends its SQL through
' m_Com01, except the receipt-number lookup, which uses FK01.gcnnMain.
Partial Public Class CLS_D31_Sir

    'Com01オブジェクト

#Region "数量検索共通処理命令"
    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 発注データヘッダのロック処理を行う
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　: (INPUT) 会社コード
    '* 引数２　　　　　: PI_HDataNo　 : (INPUT) 発注データNo
    '* 引数３　　　　　: PO_ErrMsg    : (OUTPUT)エラー時のエラーメッセージ格納領域 
    '* 引数４　　　　　: PI_OldCnter  : (INPUT) CNTER(ロックのみの場合はOptional)
    '* 
    '* 
    '* 機能：　会社コード、発注データNo、CNTERをパラメータにて受け取り、
    '*　　　　該当するCNTERのロック処理を行う。<BR>
    '*
    '************************************************************************************************
    Private Function Lock_D21_HTU_HD( _
                              ByVal PI_KaisyaCd As String, _
                              ByVal PI_HDataNo As Integer, _
                              ByRef PO_ErrMsg As String, _
                             Optional ByVal PI_OldCnter As Integer = -1 _
                                    ) As Integer

        ' The method starts at -255 so that every exit which does not set its own code returns
        ' -255. That covers lock errors, other adapter failures and exceptions. Only the mismatch
        ' (-100), missing-row (-150) and success (0) paths overwrite it.
        Lock_D21_HTU_HD = -255

        Dim Com01Err As Com01Def.Com01Err, strSql As String, dsLock As DataSet
        ' The variable is set to Nothing before the Try so the Finally block can test it safely,
        ' even when an exception is thrown before the DataSet is created.
        dsLock = Nothing

        Try
            ' The message is cleared first, so a caller that gets 0 back always sees an empty
            ' PO_ErrMsg.
            PO_ErrMsg = ""
            strSql = ""

            'データロック処理
            strSql &= "SELECT CNTER FROM D21_HTU_HD WITH (UPDLOCK) "
            strSql &= "WHERE "
            ' The header row is found by HDATA_NO together with KAISYA_CD. The integer data number
            ' is appended as digits. The company code has each single quote doubled so it stays
            ' inside its string literal.
            strSql &= " HDATA_NO = " & PI_HDataNo & " AND "
            strSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'ＳＱＬ実行
            dsLock = New DataSet

            ' The SQL Server UPDLOCK hint keeps an update lock on the matched row until the
            ' current transaction ends. A second session asking for the same row must wait or fail
            ' until then. The result code from ExecuteAdapter decides which branch runs below.
            Com01Err = m_Com01.ExecuteAdapter(strSql, dsLock, "")

            'Select結果判定
            Select Case Com01Err
                Case Com01Def.Com01Err.Ok

                    ' A PI_OldCnter of -1 means the caller only wants the lock, so no comparison
                    ' is made, and OrElse stops before Rows(0) is read. Otherwise the stored CNTER
                    ' must equal the caller's earlier read. Example: the caller read 5, another
                    ' update raised it to 6, 6 is not 5, and the method returns -100.
                    If PI_OldCnter = -1 OrElse _
                                (PI_OldCnter <> -1 AndAlso CInt(dsLock.Tables(0).Rows(0)("CNTER")) = PI_OldCnter) Then
                        'CNTER一致

                    Else
                        'CNTER不一致
                        Lock_D21_HTU_HD = -100
                        PO_ErrMsg = "対象の発注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                    "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                        ' Exit Try jumps straight to Finally and skips the success assignment, so
                        ' the -100 set just above is the value returned.
                        Exit Try
                    End If

                ' Inv is the code for "no matching row". It is reported as deletion of the data by
                ' another terminal or this one, with -150.
                Case Com01Def.Com01Err.Inv
                    'データ無し
                    Lock_D21_HTU_HD = -150
                    PO_ErrMsg = "対象の発注データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                        "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try

                ' The LockErr branch changes only the message, so the method still returns -255.
                ' Callers can tell this case from other failures only by the message text.
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                    "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try

                ' Any other adapter result also leaves -255, with a general "lock failed" message
                ' that carries the data number.
                Case Else
                    'その他エラー
                    PO_ErrMsg = "対象の発注データのロックに失敗しました。" & vbCrLf & _
                                    "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try

            End Select

            '正常
            Lock_D21_HTU_HD = 0

        Catch ex As Exception
            ' The StackTrace is built inside this method, so frame 0 is this function. The message
            ' therefore adds this class (ReflectedType) and this method's name after the exception
            ' text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' Disposal has its own Try with an empty Catch, so an error while disposing cannot
            ' replace the return code or message already set.
            Try
                If dsLock IsNot Nothing Then
                    dsLock.Dispose()
                    dsLock = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 受注データヘッダのロック処理を行う
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　: (INPUT) 会社コード
    '* 引数２　　　　　: PI_JDataNo　 : (INPUT) 受注データNo
    '* 引数３　　　　　: PO_ErrMsg    : (OUTPUT)エラー時のエラーメッセージ格納領域 
    '* 引数４　　　　　: PI_OldCnter  : (INPUT) CNTER(ロックのみの場合はOptional)
    '* 
    '* 
    '* 機能：　会社コード、受注データNo、CNTERをパラメータにて受け取り、
    '*　　　　該当するCNTERのロック処理を行う。<BR>
    '*
    '************************************************************************************************
    Private Function Lock_D06_JYU_HD( _
                              ByVal PI_KaisyaCd As String, _
                              ByVal PI_JDataNo As Integer, _
                              ByRef PO_ErrMsg As String, _
                             Optional ByVal PI_OldCnter As Integer = -1 _
                                    ) As Integer

        ' This method follows the same lock protocol and return codes as Lock_D21_HTU_HD, but
        ' works on the sales-order header table D06_JYU_HD.
        Lock_D06_JYU_HD = -255

        Dim Com01Err As Com01Def.Com01Err, strSql As String, dsLock As DataSet
        dsLock = Nothing

        Try
            PO_ErrMsg = ""
            strSql = ""

            'データロック処理
            strSql &= "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            strSql &= "WHERE "
            ' The sales-order header is keyed by JDATA_NO and KAISYA_CD. Only the company code
            ' needs quote doubling, because the data number is an Integer.
            strSql &= " JDATA_NO = " & PI_JDataNo & " AND "
            strSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'ＳＱＬ実行
            dsLock = New DataSet

            Com01Err = m_Com01.ExecuteAdapter(strSql, dsLock, "")

            'Select結果判定
            Select Case Com01Err
                Case Com01Def.Com01Err.Ok

                    ' -1 skips the counter check. Any other value must match the CNTER read under
                    ' the lock, or the method returns -100.
                    If PI_OldCnter = -1 OrElse _
                                (PI_OldCnter <> -1 AndAlso CInt(dsLock.Tables(0).Rows(0)("CNTER")) = PI_OldCnter) Then
                        'CNTER一致

                    Else
                        'CNTER不一致
                        Lock_D06_JYU_HD = -100
                        PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                    "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                        Exit Try
                    End If

                ' A missing row returns -150. This lets a caller tell a deleted sales order apart
                ' from a changed one (-100).
                Case Com01Def.Com01Err.Inv
                    'データ無し
                    Lock_D06_JYU_HD = -150
                    PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                        "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

                ' LockErr and the Case Else branch below leave the return at -255 and differ only
                ' in their messages.
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                    "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

                Case Else
                    'その他エラー
                    PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbCrLf & _
                                    "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

            End Select

            '正常
            Lock_D06_JYU_HD = 0

        Catch ex As Exception
            ' Frame 0 of this trace is this method, so the message names Lock_D06_JYU_HD and its
            ' class.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' Errors while disposing are swallowed here, so the result chosen above is the one
            ' returned.
            Try
                If dsLock IsNot Nothing Then
                    dsLock.Dispose()
                    dsLock = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 売上データヘッダのロック処理を行う
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　: (INPUT) 会社コード
    '* 引数２　　　　　: PI_DataNo　 :　(INPUT) 売上データNo
    '* 引数３　　　　　: PO_ErrMsg    : (OUTPUT)エラー時のエラーメッセージ格納領域 
    '* 引数４　　　　　: PI_OldCnter  : (INPUT) CNTER(ロックのみの場合はOptional)
    '* 
    '* 返り値　　　　　:    0 ：正常
    '* 　　　　　　　　 -100 ：CNTER不一致
    '* 　　　　　　　　 -150 ：対象データ無し
    '* 　　　　　　　　 -255 ：異常
    '* 
    '* 機能　　　　　　 会社コード、売上データNo、CNTERをパラメータにて受け取り、
    '* 　　　　　　　　　該当するCNTERのロック処理を行う。<BR>
    '*
    '************************************************************************************************
    Private Function Lock_D11_URI_HD( _
                              ByVal PI_KaisyaCd As String, _
                              ByVal PI_DataNo As Integer, _
                              ByRef PO_ErrMsg As String, _
                             Optional ByVal PI_OldCnter As Integer = -1 _
                                    ) As Integer

        'ﾘﾀｰﾝｺｰﾄﾞの初期化
        Lock_D11_URI_HD = -255

        ' On the sales header D11_URI_HD the return codes are the ones listed in the header: 0,
        ' -100, -150 and -255.
        Dim Com01Err As Com01Def.Com01Err, strSql As String, dsLock As DataSet
        dsLock = Nothing

        Try
            PO_ErrMsg = ""
            strSql = ""

            'データロック処理
            strSql &= "SELECT CNTER FROM D11_URI_HD WITH (UPDLOCK) "
            strSql &= "WHERE "
            ' This table's key column is DATA_NO, not a prefixed name like HDATA_NO or JDATA_NO.
            strSql &= " DATA_NO = " & PI_DataNo & " AND "
            strSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'ＳＱＬ実行
            dsLock = New DataSet
            ' Same UPDLOCK read as the other lock methods. The row stays locked for the caller's
            ' following update in the same transaction.
            Com01Err = m_Com01.ExecuteAdapter(strSql, dsLock, "")

            'Select結果判定
            Select Case Com01Err
                Case Com01Def.Com01Err.Ok

                    ' The counter check runs only when a real previous CNTER is supplied. Passing
                    ' -1 takes the lock without comparing.
                    If PI_OldCnter = -1 _
                                OrElse (PI_OldCnter <> -1 AndAlso CInt(dsLock.Tables(0).Rows(0)("CNTER")) = PI_OldCnter) Then
                        'CNTER一致

                    Else
                        'CNTER不一致
                        Lock_D11_URI_HD = -100
                        PO_ErrMsg = "対象の売上データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                    "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                        Exit Try
                    End If

                ' The Inv result becomes -150 with a "deleted" message for the sales data number.
                Case Com01Def.Com01Err.Inv
                    'データ無し
                    Lock_D11_URI_HD = -150
                    PO_ErrMsg = "対象の売上データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                        "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                ' A lock conflict returns -255. It is not given a code of its own.
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                    "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Else
                    'その他エラー
                    PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbCrLf & _
                                    "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            '正常
            Lock_D11_URI_HD = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' The DataSet is disposed on every path, including the early Exit Try exits, because
            ' Finally always runs.
            Try
                If dsLock IsNot Nothing Then
                    dsLock.Dispose()
                    dsLock = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 仕入先マスタのロック処理を行う
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　: (INPUT) 会社コード
    '* 引数２　　　　　: PI_SirskCd　 :　(INPUT) 仕入先コード
    '* 引数３　　　　　: PO_ErrMsg    : (OUTPUT) エラー時のエラーメッセージ格納領域 
    '* 引数４　　　　　: PI_OldCnter  : (INPUT)  CNTER(ロックのみの場合はOptional)
    '* 
    '* 返り値　　　　　:    0 ：正常
    '* 　　　　　　　　 -100 ：CNTER不一致
    '* 　　　　　　　　 -150 ：対象データ無し
    '* 　　　　　　　　 -255 ：異常
    '* 
    '* 機能　　　　　　 会社コード、仕入先コード、CNTERをパラメータにて受け取り、
    '* 　　　　　　　　　該当するCNTERのロック処理を行う。<BR>
    '*
    '************************************************************************************************
    Public Function Lock_M42_SIRSK( _
                              ByVal PI_KaisyaCd As String, _
                              ByVal PI_SirskCd As String, _
                              ByRef PO_ErrMsg As String, _
                             Optional ByVal PI_OldCnter As Integer = -1 _
                                    ) As Integer

        'ﾘﾀｰﾝｺｰﾄﾞの初期化
        Lock_M42_SIRSK = -255

        ' This method is Public, unlike the three lock methods above, and locks the supplier
        ' master row for one supplier code.
        Dim Com01Err As Com01Def.Com01Err, strSql As String, dsLock As DataSet
        dsLock = Nothing

        Try
            PO_ErrMsg = ""
            strSql = ""

            'データロック処理
            strSql &= "SELECT CNTER FROM M42_SIRSK WITH (UPDLOCK) "
            strSql &= "WHERE "
            ' Both key columns here are strings, SIRSK_CD and KAISYA_CD, so both values have their
            ' single quotes doubled inside the literals.
            strSql &= " SIRSK_CD = '" & Replace(PI_SirskCd, "'", "''") & "' AND "
            strSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'ＳＱＬ実行
            dsLock = New DataSet
            ' The row found by supplier code and company is read with UPDLOCK, and its CNTER is
            ' returned for comparison.
            Com01Err = m_Com01.ExecuteAdapter(strSql, dsLock, "")

            'Select結果判定
            Select Case Com01Err
                Case Com01Def.Com01Err.Ok

                    ' Example: the caller loaded supplier data with CNTER 3 and passes 3. If no
                    ' one has updated the row, the stored value is still 3 and the lock succeeds
                    ' with 0.
                    If PI_OldCnter = -1 _
                                OrElse (PI_OldCnter <> -1 AndAlso CInt(dsLock.Tables(0).Rows(0)("CNTER")) = PI_OldCnter) Then
                        'CNTER一致

                    Else
                        'CNTER不一致
                        Lock_M42_SIRSK = -100
                        ' The error messages for this table show the supplier code instead of a
                        ' data number.
                        PO_ErrMsg = "対象の仕入先マスタに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                    "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                        Exit Try
                    End If

                ' Inv means no supplier row matched this supplier code and company, which returns
                ' -150.
                Case Com01Def.Com01Err.Inv
                    'データ無し
                    Lock_M42_SIRSK = -150
                    PO_ErrMsg = "対象の仕入先マスタは他端末もしくは自端末により削除されています。" & vbCrLf & _
                        "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                    "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Try

                Case Else
                    'その他エラー
                    PO_ErrMsg = "対象の仕入先マスタのロックに失敗しました。" & vbCrLf & _
                                    "(仕入先マスタ　仕入先コード[" & PI_SirskCd & "])"
                    Exit Try

            End Select

            '正常
            Lock_M42_SIRSK = 0

        Catch ex As Exception
            ' This trace's frame 0 is Lock_M42_SIRSK, so its class and method name are added to
            ' the message.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If dsLock IsNot Nothing Then
                    dsLock.Dispose()
                    dsLock = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 仕入データヘッダのロック処理を行う
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　: (INPUT) 会社コード
    '* 引数２　　　　　: PI_DataNo　 :  (INPUT) 仕入データNo
    '* 引数３　　　　　: PO_ErrMsg    : (OUTPUT)エラー時のエラーメッセージ格納領域 
    '* 引数４　　　　　: PI_OldCnter  : (INPUT) CNTER(ロックのみの場合はOptional)
    '* 
    '* 
    '* 機能：　会社コード、仕入データNo、CNTERをパラメータにて受け取り、
    '*　　　　該当するCNTERのロック処理を行う。<BR>
    '*
    '************************************************************************************************
    Public Function Lock_D31_SIR_HD( _
                              ByVal PI_KaisyaCd As String, _
                              ByVal PI_DataNo As Integer, _
                              ByRef PO_ErrMsg As String, _
                             Optional ByVal PI_OldCnter As Integer = -1 _
                                    ) As Integer

        ' This method is Public and locks the purchase header D31_SIR_HD, keyed by DATA_NO and
        ' company, with the same codes as the other locks.
        Lock_D31_SIR_HD = -255

        Dim Com01Err As Com01Def.Com01Err, strSql As String, dsLock As DataSet
        dsLock = Nothing

        Try
            PO_ErrMsg = ""
            strSql = ""

            'データロック処理
            strSql &= "SELECT CNTER FROM D31_SIR_HD WITH (UPDLOCK) "
            strSql &= "WHERE "
            ' The integer DATA_NO is appended directly. The company code is quote-doubled.
            strSql &= " DATA_NO = " & PI_DataNo & " AND "
            strSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'ＳＱＬ実行
            dsLock = New DataSet

            ' The result code of the UPDLOCK select decides between success, counter mismatch,
            ' missing row and failure.
            Com01Err = m_Com01.ExecuteAdapter(strSql, dsLock, "")

            'Select結果判定
            Select Case Com01Err
                Case Com01Def.Com01Err.Ok

                    ' -1 takes the lock without checking. Otherwise a CNTER different from the
                    ' caller's value means the purchase header changed since it was read.
                    If PI_OldCnter = -1 OrElse _
                                (PI_OldCnter <> -1 AndAlso CInt(dsLock.Tables(0).Rows(0)("CNTER")) = PI_OldCnter) Then
                        'CNTER一致

                    Else
                        'CNTER不一致
                        Lock_D31_SIR_HD = -100
                        PO_ErrMsg = "対象の仕入データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                    "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                        Exit Try
                    End If

                ' A missing purchase header returns -150.
                Case Com01Def.Com01Err.Inv
                    'データ無し
                    Lock_D31_SIR_HD = -150
                    PO_ErrMsg = "対象の仕入データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                        "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                ' Only the message marks this case as a lock conflict. The return value stays
                ' -255.
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                    "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Else
                    'その他エラー
                    PO_ErrMsg = "対象の仕入データのロックに失敗しました。" & vbCrLf & _
                                    "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            '正常
            Lock_D31_SIR_HD = 0

        Catch ex As Exception
            ' Exceptions leave -255 and report the method that caught them.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If dsLock IsNot Nothing Then
                    dsLock.Dispose()
                    dsLock = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 発注入荷履歴から最大入荷Noおよび入荷データ数を取得します。
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　 : (INPUT) 会社コード
    '* 引数２　　　　　: PI_HDataNo　　: (INPUT) データNo
    '* 引数３　　　　　: PI_HMeiSeq　　: (INPUT) 発注明細SEQ
    '* 引数４　　　　　: PO_NyuukaNoMax: (OUTPUT) 入荷Noの最大値
    '* 引数５　　　　　: PO_NyuukaCnt　: (OUTPUT) 入荷データ数
    '* 引数６　　　　　: PO_ErrMsg　　: (OUTPUT) エラー時のエラーメッセージ格納領域	
    '* 
    '* 機能　　　　　　: 発注入荷履歴の最大入荷Noを取得します。
    '*
    '************************************************************************************************
    Private Function GetNyuukaNoMax( _
                            ByVal PI_KaisyaCd As String, _
                            ByVal PI_HDataNo As Integer, _
                            ByVal PI_HMeiSeq As Integer, _
                            ByRef PO_NyuukaNoMax As Integer, _
                            ByRef PO_NyuukaCnt As Integer, _
                            ByRef PO_ErrMsg As String _
                                  ) As Integer

        ' Returns 0 on success, including when no history rows exist, and -255 on read failure or
        ' exception.
        GetNyuukaNoMax = -255

        Dim strSql As String
        Dim Com01Err As Com01Def.Com01Err, rstSel As DataSet = Nothing

        Try
            'ローカル変数初期化
            PO_NyuukaNoMax = 0
            ' Both outputs are set to 0 before the query, so any failure returns 0 for the maximum
            ' and the count along with its code.
            PO_NyuukaCnt = 0

            PO_ErrMsg = ""

            strSql = ""
            strSql &= "SELECT "
            ' MAX over no rows gives NULL, which ISNULL turns into 0. COUNT counts the non-null
            ' NYUUKA_NO values. Example: receipts numbered 1, 2 and 4 give a maximum of 4 and a
            ' count of 3.
            strSql &= " ISNULL(MAX(HNR.NYUUKA_NO), 0) AS NYUUKA_NO_MAX, "
            strSql &= " ISNULL(COUNT(HNR.NYUUKA_NO), 0) AS NYUUKA_CNT "
            strSql &= "FROM "
            strSql &= " D23_HTU_NYUUKA AS HNR "
            strSql &= "WHERE "
            ' Receipts are counted per order line: data number, detail SEQ and company together.
            strSql &= " HNR.HDATA_NO = " & PI_HDataNo & " AND"
            strSql &= " HNR.HMEI_SEQ = " & PI_HMeiSeq & " AND"
            ' The company filter takes PI_KaisyaCd.
            strSql &= " HNR.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            rstSel = New DataSet
            ' This query runs through FK01.gcnnMain, while the other methods in this file use
            ' m_Com01. No lock hint is used here.
            Com01Err = FK01.gcnnMain.ExecuteAdapter(strSql, rstSel, "")

            If Com01Err <> Com01Def.Com01Err.Ok Then
                ' Inv is treated as success: the method returns 0, and the outputs keep the 0
                ' values set above.
                If Com01Err = Com01Def.Com01Err.Inv Then
                    'なかったよーん
                    '戻り値=正常終了（対象データ無し）
                    GetNyuukaNoMax = 0
                    Exit Try
                End If

                '戻り値＝異常終了
                PO_ErrMsg = "発注入荷履歴の読み込みに失敗しました。"
                ' Any other non-Ok result gives -255 and a read-failure message.
                Exit Try
            End If

            ' An aggregate query without GROUP BY returns exactly one row, so Rows(0) holds both
            ' totals.
            With rstSel.Tables(0).Rows(0)
                '最大値取得成功した？
                PO_NyuukaNoMax = CInt(.Item("NYUUKA_NO_MAX"))
                PO_NyuukaCnt = CInt(.Item("NYUUKA_CNT"))

            End With

            '戻り値=正常終了
            GetNyuukaNoMax = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                If rstSel IsNot Nothing Then
                    rstSel.Dispose()
                    rstSel = Nothing
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function

    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 受注データヘッダのUPDATE処理を行う
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　 : (INPUT) 会社コード	
    '* 引数２　　　　　: PI_JDataNo 　 : (INPUT) 受注データNo
    '* 引数３　　　　　: PO_ErrMsg 　　: (OUTPUT)エラー時のエラーメッセージ格納領域 
    '* 
    '* 返り値　　　　　: 0：正常、-255：異常
    '* 
    '* 
    '* 機能：　パラメータにて渡された会社コードと受注データNoをもつデータについて、
    '* 　　　　CNTERのカウントアップを行う。<BR>
    '*
    '************************************************************************************************
    Public Function Update_D06_JYU_HD( _
                                ByVal PI_KaisyaCd As String, _
                                ByVal PI_JDataNo As Integer, _
                                ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' Returns 0 only when the adapter reports Ok and at least one row was changed. Every other
        ' outcome returns -255.
        Update_D06_JYU_HD = -255

        Dim Com01Err As Com01Def.Com01Err, strSql As String, nEfctRecCnt As Integer

        Try
            PO_ErrMsg = ""
            strSql = ""

            strSql &= "UPDATE D06_JYU_HD SET "
            ' Adding one to CNTER is the whole update. Example: 5 becomes 6, so any later lock
            ' that passes the old 5 returns -100.
            strSql &= " CNTER = (CNTER + 1) "
            strSql &= "WHERE "
            strSql &= " JDATA_NO = " & PI_JDataNo & " AND "
            strSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' nEfctRecCnt starts at 0 and is read after RunSql as the number of rows changed.
            Com01Err = m_Com01.RunSql(strSql, nEfctRecCnt)

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok

                    '再度、レコードの存在チェック。
                    If nEfctRecCnt.Equals(0) Then
                        ' An Ok result that changed no rows means the header no longer matched the
                        ' key. The method returns -255 with a "nothing updated" message.
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                                    "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                        Exit Try
                    End If

                ' A lock conflict during the update returns -255 with its own message.
                Case Com01Def.Com01Err.LockErr
                    '他端末で当該レコードをＯＰＥＮ中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

                Case Else
                    '異常
                    PO_ErrMsg = "受注データヘッダの更新に失敗しました。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

            End Select

            '正常
            Update_D06_JYU_HD = 0

        Catch ex As Exception
            ' This method has no Finally block because it creates no DataSet. The exception text
            ' and this method's name go to PO_ErrMsg.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

    End Function

    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 発注データヘッダのUPDATE処理を行う
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　 : (INPUT) 会社コード	
    '* 引数２　　　　　: PI_HDataNo 　 : (INPUT) 発注データNo
    '* 引数３　　　　　: PO_ErrMsg 　　: (OUTPUT)エラー時のエラーメッセージ格納領域 
    '* 
    '* 返り値　　　　　: 0：正常、-255：異常
    '* 
    '* 
    '* 機能：　パラメータにて渡された会社コードと発注データNoをもつデータについて、
    '* 　　　　CNTERのカウントアップを行う。<BR>
    '*
    '************************************************************************************************
    Public Function Update_D21_HTU_HD( _
                                ByVal PI_KaisyaCd As String, _
                                ByVal PI_HDataNo As Integer, _
                                ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' This method applies the same counter increment as Update_D06_JYU_HD to the
        ' purchase-order header D21_HTU_HD.
        Update_D21_HTU_HD = -255

        Dim Com01Err As Com01Def.Com01Err, strSql As String, nEfctRecCnt As Integer

        Try
            PO_ErrMsg = ""
            strSql = ""

            strSql &= "UPDATE D21_HTU_HD SET "
            strSql &= " CNTER = (CNTER + 1) "
            strSql &= "WHERE "
            ' The row is found by HDATA_NO and company, the same key that Lock_D21_HTU_HD locks.
            strSql &= " HDATA_NO = " & PI_HDataNo & " AND "
            strSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' The affected-row count is read below to detect a missing header.
            Com01Err = m_Com01.RunSql(strSql, nEfctRecCnt)

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok

                    '再度、レコードの存在チェック。
                    If nEfctRecCnt.Equals(0) Then
                        ' Zero rows changed returns -255, with the purchase-order data number in
                        ' the message.
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                                    "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                        Exit Try
                    End If

                ' A LockErr from RunSql returns -255 with a "processing elsewhere" message.
                Case Com01Def.Com01Err.LockErr
                    '他端末で当該レコードをＯＰＥＮ中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try

                Case Else
                    '異常
                    PO_ErrMsg = "発注データヘッダの更新に失敗しました。" & vbCrLf & _
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try

            End Select

            '正常
            Update_D21_HTU_HD = 0

        Catch ex As Exception
            ' Exceptions keep the -255 and report this method's class and name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

    End Function

    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 発注データボディのUPDATE処理を行う
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　 : (INPUT) 会社コード
    '* 引数２　　　　　: PI_HDataNo 　 : (INPUT) 発注データNo
    '* 引数３　　　　　: PI_HMeiSeq 　 : (INPUT) 発注明細SEQ
    '* 引数４　　　　　: PI_NyuukaFl 　: (INPUT) 入荷済フラグ
    '* 引数５　　　　　: PI_MntYmd 　　: (INPUT) 処理年月日
    '* 引数６　　　　　: PO_ErrMsg 　　: (OUTPUT)エラー時のエラーメッセージ格納領域 
    '* 
    '* 返り値　　　　　: 0：正常、-255：異常
    '* 
    '* 
    '* 機能：　パラメータにて渡された会社コードと発注データNo、発注明細SEQをもつデータについて、
    '* 　　　　CNTERのカウントアップおよび、パラメータにて渡されたその他項目の更新を行う。<BR>
    '*
    '************************************************************************************************
    Public Function Update_D22_HTU_BD( _
                                ByVal PI_KaisyaCd As String, _
                                ByVal PI_HDataNo As Integer, _
                                ByVal PI_HMeiSeq As Integer, _
                                ByVal PI_NyuukaFl As FKDef.genmNyuukaFl, _
                                ByVal PI_MntYmd As String, _
                                ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' Updates one purchase-order detail line: it sets the receipt flag, the dates and the
        ' input person, and raises CNTER. It returns 0 or -255.
        Update_D22_HTU_BD = -255

        Dim Com01Err As Com01Def.Com01Err, strSql As String, nEfctRecCnt As Integer

        Try
            PO_ErrMsg = ""
            strSql = ""

            strSql &= "UPDATE D22_HTU_BD SET "
            ' The enum value is written as its underlying integer.
            strSql &= " NYUUKA_FL = " & CInt(PI_NyuukaFl) & ", "
            strSql &= " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            ' MNT_YMD and CHG_YMD both get the same PI_MntYmd value, with quotes doubled.
            strSql &= " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            ' INPMAN comes from the shared FK01.gstrInpMan value, not from a parameter.
            strSql &= " INPMAN = '" & Replace(FK01.gstrInpMan, "'", "''") & "', "
            ' The detail row's CNTER goes up by one in the same statement as the other fields.
            strSql &= " CNTER = (CNTER + 1) "
            strSql &= "WHERE "
            strSql &= " HDATA_NO = " & PI_HDataNo & " AND "
            ' A detail row is identified by three columns: data number, detail SEQ and company.
            strSql &= " HMEI_SEQ = " & PI_HMeiSeq & " AND "
            strSql &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            Com01Err = m_Com01.RunSql(strSql, nEfctRecCnt)

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok

                    '再度、レコードの存在チェック。
                    If nEfctRecCnt.Equals(0) Then
                        ' No matching detail row returns -255, with the data number and SEQ in the
                        ' message.
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                                    "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                        Exit Try
                    End If

                ' A lock conflict on the detail row returns -255.
                Case Com01Def.Com01Err.LockErr
                    '他端末で当該レコードをＯＰＥＮ中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                    Exit Try

                Case Else
                    '異常
                    PO_ErrMsg = "発注データボディの更新に失敗しました。" & vbCrLf & _
                                "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                    Exit Try

            End Select

            '正常
            Update_D22_HTU_BD = 0

        Catch ex As Exception
            ' Exceptions return -255 with the exception text and this method's name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

    End Function

    '************************************************************************************************
    '* システム名称　　: フルケアHB
    '* 
    '* 機能概要　　　　: 発注入荷履歴への追加を行う
    '* 
    '* 引数１　　　　　: PI_KaisyaCd　  : (INPUT) 会社コード
    '* 引数２　　　　　: PI_HDataNo 　  : (INPUT) 発注データNo
    '* 引数３　　　　　: PI_HtuNo　　　 : (INPUT) 発注No
    '* 引数４　　　　　: PI_HMeiSeq 　  : (INPUT) 発注明細SEQ
    '* 引数５　　　　　: PI_NyuukaNo 　 : (INPUT) 入荷No
    '* 引数６　　　　　: PI_SirDataNo 　: (INPUT) 仕入データNo
    '* 引数７　　　　　: PI_SirMeiSeq 　: (INPUT) 仕入明細SEQ
    '* 引数８　　　　　: PI_SirSur　　　: (INPUT) 仕入数量　
    '* 引数９　　　　　: PI_SirJur　　　: (INPUT) 仕入受領数　
    '* 引数10　　　　　: PI_SirKin　　　: (INPUT) 仕入金額　
    '* 引数11　　　　　: PI_MntYmd 　　 : (INPUT) 処理年月日
    '* 引数12　　　　　: PO_ErrMsg 　　 : (OUTPUT)エラー時のエラーメッセージ格納領域 
    '* 
    '* 返り値　　　　　: 0：正常、-255：異常
    '* 
    '* 
    '* 機能：　パラメータにて渡された会社コードと発注データNo、発注明細SEQ、入荷Noのデータを
    '* 　　　　発注入荷履歴へ追加する。主キー重複時はエラーとする。<BR>
    '*
    '************************************************************************************************
    Private Function Insert_D23_HTU_NYUUKA( _
                                ByVal PI_KaisyaCd As String, _
                                ByVal PI_HDataNo As Integer, _
                                ByVal PI_HtuNo As String, _
                                ByVal PI_HMeiSeq As Integer, _
                                ByVal PI_NyuukaNo As Integer, _
                                ByVal PI_SirDataNo As Integer, _
                                ByVal PI_SirMeiSeq As Integer, _
                                ByVal PI_SirSur As Decimal, _
                                ByVal PI_SirJur As Decimal, _
                                ByVal PI_SirKin As Decimal, _
                                ByVal PI_MntYmd As String, _
                                ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' Adds one receipt history row. It returns 0 only when RunSql reports Ok.
        Insert_D23_HTU_NYUUKA = -255

        Dim Com01Err As Com01Def.Com01Err, strSql As String, nEfctRecCnt As Integer

        Try
            PO_ErrMsg = ""
            strSql = ""

            ' The order of the column list must match the order of the VALUES list built below,
            ' field for field.
            strSql &= "INSERT INTO D23_HTU_NYUUKA ("
            strSql &= " KAISYA_CD, "
            strSql &= " HDATA_NO, "
            strSql &= " HTU_NO, "
            strSql &= " HMEI_SEQ, "
            strSql &= " NYUUKA_NO, "
            strSql &= " SIR_DATA_NO, "
            strSql &= " MEI_SEQ, "
            strSql &= " SIR_SUR, "
            strSql &= " SIR_JUR, "
            strSql &= " SIR_KIN, "
            strSql &= " TRK_YMD, "
            strSql &= " MNT_YMD, "
            strSql &= " CHG_YMD, "
            strSql &= " INPMAN "
            strSql &= ") VALUES ("
            strSql &= " '" & Replace(PI_KaisyaCd, "'", "''") & "', "
            strSql &= " " & PI_HDataNo & ", "
            ' The order number is trimmed, padded on the left to 9 characters, and then passed
            ' through Com06.Com06_ForSql with False before quoting. Example: " 123 " becomes six
            ' spaces followed by "123".
            strSql &= " '" & (Com06.Com06_ForSql(PI_HtuNo.Trim.PadLeft(9), False)) & "', "
            strSql &= " " & PI_HMeiSeq & ", "
            strSql &= " " & PI_NyuukaNo & ", "
            strSql &= " " & PI_SirDataNo & ", "
            strSql &= " " & PI_SirMeiSeq & ", "
            ' The Decimal quantity, received count and amount are appended as their string forms,
            ' without quotes.
            strSql &= " " & PI_SirSur & ", "
            strSql &= " " & PI_SirJur & ", "
            strSql &= " " & PI_SirKin & ", "
            ' The same date fills TRK_YMD, MNT_YMD and CHG_YMD.
            strSql &= " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql &= " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSql &= " '" & Replace(PI_MntYmd, "'", "''") & "', "
            ' The input person comes from FK01.gstrInpMan, the same value Update_D22_HTU_BD
            ' writes.
            strSql &= " '" & Replace(FK01.gstrInpMan, "'", "''") & "' "
            strSql &= ")"

            Com01Err = m_Com01.RunSql(strSql, nEfctRecCnt)

            Select Case Com01Err
                ' A duplicate key, for example a row already inserted for the same receipt number,
                ' returns -255 with a message that names data number, SEQ and receipt number.
                Case Com01Def.Com01Err.PrKeyErr
                    '主キー重複エラー
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(発注入荷履歴　データNo[" & PI_HDataNo & "]" & _
                                "　発注明細SEQ[" & PI_HMeiSeq & "]" & _
                                "　入荷No[" & PI_NyuukaNo & "])"
                    Exit Try

                ' A lock conflict during the insert returns -255.
                Case Com01Def.Com01Err.LockErr
                    '他端末で当該レコードをＯＰＥＮ中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(発注入荷履歴　データNo[" & PI_HDataNo & "]" & _
                                "　発注明細SEQ[" & PI_HMeiSeq & "]" & _
                                "　入荷No[" & PI_NyuukaNo & "])"
                    Exit Try

                ' Only this branch reaches the success assignment after the Select. Every other
                ' branch leaves through Exit Try.
                Case Com01Def.Com01Err.Ok
                    '正常終了

                Case Else
                    '異常
                    PO_ErrMsg = "発注入荷履歴の追加に失敗しました。" & vbCrLf & _
                                "(発注入荷履歴　データNo[" & PI_HDataNo & "]" & _
                                "　発注明細SEQ[" & PI_HMeiSeq & "]" & _
                                "　入荷No[" & PI_NyuukaNo & "])"
                    Exit Try

            End Select

            '正常
            Insert_D23_HTU_NYUUKA = 0

        Catch ex As Exception
            ' On an exception the insert result stays -255, and PO_ErrMsg names this method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

    End Function


#End Region

End Class
