' Reads, inserts, updates, deletes and row-locks records of the M02_KAISYA table through the Com01
' object given to the constructor, and maps each row into the nested CompanyRecord structure. Read
' methods build their SELECT with FncMakeSqlRead and copy rows with SetToStruct. Write methods
' build SQL text, run it with RunSql and turn the status codes into integer results. FncUpdate
' calls FncLockMyRec first and compares the row's CNTER with the value the caller read, so a
' record changed since it was loaded is refused. Each public method presets its result to -255,
' reports failures through PO_ErrMsg instead of throwing, and begins and commits or rolls back its
' own transaction only when PI_CanCommit is True.
Option Strict Off
Option Explicit On

Imports System.Globalization
Public Class CompanyRepository
    Const C_CLASS_NAME As String = "CLS_M02_Kaisya"
    ''' <summary>
    ''' Set once by the constructor and used for every query, transaction call and statement in the
    ''' class; because the constructor refuses Nothing, the methods use it without a null check.
    ''' </summary>
    Public Database As Com01
    ''' <summary>
    ''' CompanyRepositoryクラスの初期化
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Failing here keeps a missing connection object from turning into a
        ' NullReferenceException inside each method's Catch later on.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M02_Kaisya初期化エラー  PI_Com01がNothingです")
        End If

        Database = PI_Com01
    End Sub
    ''' <summary>
    ''' Structureのメンバの位置をドット表記で参照するとその数だけ内部処理が行われる為、処理が重い
    ''' DataRowを渡してStructureへの取得は１つのDataRowにつき、１回のみ行う
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As CompanyRecord)
        ' Initialize runs first so that fields not read from the row, such as KousinSiji, go back
        ' to Skip instead of keeping values from the previous row when the same variable is reused
        ' in a loop.
        PO_Struct.Initialize()
        With PI_DataRow
            ' Option Strict Off lets each Object column convert implicitly; a DBNull in any column
            ' cannot convert to String or Integer and throws, which the calling method's Catch
            ' turns into an error message with result -255.
            PO_Struct.Code = .Item("KAISYA_CD")
            PO_Struct.Name = .Item("KAISYA_NM")
            PO_Struct.Kana = .Item("KAISYA_KM")
            PO_Struct.ShortName = .Item("KAISYA_RM")
            PO_Struct.POST_NO = .Item("POST_NO")
            PO_Struct.ADR1 = .Item("ADR1")
            PO_Struct.ADR2 = .Item("ADR2")
            PO_Struct.TELNO = .Item("TELNO")
            PO_Struct.FAXNO = .Item("FAXNO")
            PO_Struct.MAIL = .Item("MAIL")
            PO_Struct.URL = .Item("URL")
            PO_Struct.TAXINVOICE_NO = .Item("TAXINVOICE_NO")
            PO_Struct.KOZA_CD = .Item("KOZA_CD")
            ' Dates are kept as text in a fixed pattern with the invariant culture, so the
            ' separators are slash and colon on any machine; FncInsert and FncUpdate write such
            ' non-empty strings back unchanged.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            ' CNTER is carried into the record so that FncUpdate can pass it to FncLockMyRec as
            ' the version the user saw.
            PO_Struct.CNTER = .Item("CNTER")
        End With
    End Sub
    ''' <summary>
    ''' 会社マスタのデータを取得(byDataSet)
    ''' </summary>
    ''' <param name="PO_Ds">取得したDataSet</param>
    ''' <param name="PO_ErrMsg">エラー時エラーメッセージ</param>
    ''' <returns>0=正常 15=該当データなし それ以外=異常</returns>
    Public Function GetKaisya(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Com01Def.Com01Err
        Dim strSql As String

        ' Preset failure value: every early Exit Function and the Catch path return -255 unless a
        ' later line overwrites it.
        GetKaisya = -255

        Try
            PO_ErrMsg = ""
            ' A null DataSet is rejected before any query runs, because this overload fills a
            ' table named PI_TableNm inside the caller's DataSet rather than returning the data.
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "会社データを設定するDataSetがNothingです"
                Exit Function
            End If

            strSql = ""
            ' An empty code makes FncMakeSqlRead return all rows except code 9999, ordered by
            ' code.
            strSql = FncMakeSqlRead("")

            iRtn = Database.ExecuteAdapter(strSql, PO_Ds, PI_TableNm)
            ' ExecuteAdapter reports failure with negative codes; Inv, checked next, means the
            ' query ran but found no rows, and it maps to 15.
            If iRtn < 0 Then
                PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                Exit Function
            End If
            If iRtn = Com01Def.Com01Err.Inv Then
                '該当データなし
                GetKaisya = 15
                Exit Function
            End If

            GetKaisya = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.Name
        End Try
    End Function
    ''' <summary>
    ''' 会社マスタのデータを取得
    ''' </summary>
    ''' <param name="PO_DataList">取得データを設定するList</param>
    ''' <param name="PO_ErrMsg">エラー時エラーメッセージ</param>
    ''' <returns>0=正常 0以外=異常</returns>
    Public Function GetKaisya(ByRef PO_DataList As List(Of CompanyRecord), ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Com01Def.Com01Err
        Dim strSql As String
        Dim dsRead As DataSet = Nothing
        Dim dsWk As CompanyRecord
        dsWk = Nothing

        GetKaisya = -255

        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "会社データを設定するリストがNothingです"
                Exit Function
            End If

            ' The list is cleared before the read, so after any failure or the no-data result 15
            ' the caller holds an empty list, not stale entries.
            PO_DataList.Clear()

            strSql = ""
            strSql = FncMakeSqlRead("")

            dsRead = New DataSet
            iRtn = Database.ExecuteAdapter(strSql, dsRead)
            If iRtn < 0 Then
                PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                Exit Function
            End If
            If iRtn = Com01Def.Com01Err.Inv Then
                '該当データなし
                GetKaisya = 15
                dsRead.Dispose()
                dsRead = Nothing
                Exit Function
            End If

            ' CompanyRecord is a structure, so Add stores a copy; reusing the single dsWk variable
            ' for every row does not make the list entries share data.
            For i = 0 To dsRead.Tables(0).Rows.Count - 1
                SetToStruct(dsRead.Tables(0).Rows(i), dsWk)
                PO_DataList.Add(dsWk)
            Next i

            ' Disposing here and setting Nothing stops the Finally block from disposing a second
            ' time on the success path; after an exception the Finally block does the cleanup.
            dsRead.Dispose()
            dsRead = Nothing
            GetKaisya = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If dsRead IsNot Nothing Then
                    dsRead.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' 会社マスタの読込用SQL文を作成する
    ''' </summary>
    ''' <returns>作成したSQL文</returns>
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String
        Dim strRtn As String = ""

        strRtn = ""
        strRtn = "SELECT "
        strRtn &= " KA.*  "
        strRtn &= "FROM "
        strRtn &= " M02_KAISYA AS KA "
        strRtn &= "WHERE "
        ' Code 9999 is excluded from every read, including a single-code read for 9999, which then
        ' finds no rows.
        strRtn &= "KAISYA_CD <> 9999 "
        ' Example: PI_Cd "A'B" adds KA.KAISYA_CD = 'A''B', doubling the quote so it stays inside
        ' the literal; an empty PI_Cd adds no filter, so the same text serves list reads and
        ' single-code reads.
        If PI_Cd <> "" Then
            strRtn &= "AND KA.KAISYA_CD = '" & Replace(PI_Cd, "'", "''") & "' "
        End If
        strRtn &= "ORDER BY KA.KAISYA_CD ASC "

        FncMakeSqlRead = strRtn
    End Function
    ''' <summary>
    ''' 指定コードのデータを取得
    ''' </summary>
    ''' <param name="PI_Cd">会社コード</param>
    ''' <param name="PO_Data">取得データを設定する構造体</param>
    ''' <param name="PO_ErrMsg">エラー時エラーメッセージ</param>
    ''' <returns>0=正常 0以外=異常</returns>
    Public Function GetOneKaisya(ByRef PI_Cd As String, ByRef PO_Data As CompanyRecord, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Com01Def.Com01Err
        Dim strSql As String
        Dim dsRead As DataSet = Nothing

        GetOneKaisya = -255

        Try
            PO_ErrMsg = ""
            ' PO_Data is cleared before the query, so every failure path leaves it empty with
            ' CNTER -1, and a later FncUpdate with it would skip the version check.
            With PO_Data
                .Initialize()
            End With

            strSql = ""
            strSql = FncMakeSqlRead(PI_Cd)

            dsRead = New DataSet
            iRtn = Database.ExecuteAdapter(strSql, dsRead)
            If iRtn < 0 Then
                PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                Exit Function
            End If
            ' A code that is missing, or is 9999, gives Inv and result 15, with PO_Data left
            ' initialized.
            If iRtn = Com01Def.Com01Err.Inv Then
                '該当データなし
                GetOneKaisya = 15
                dsRead.Dispose()
                dsRead = Nothing
                Exit Function
            End If

            ' Only the first row is copied; the filter is an equality on the code, which
            ' FncLockMyRec's query also treats as matching one row.
            SetToStruct(dsRead.Tables(0).Rows(0), PO_Data)

            dsRead.Dispose()
            dsRead = Nothing
            GetOneKaisya = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If dsRead IsNot Nothing Then
                    dsRead.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' 会社マスタへの新規登録
    ''' </summary>
    ''' <param name="PI_AddStruct">追加するデータ</param>
    ''' <param name="PI_CanCommit">コミットを行う場合Trueを指定。呼び元にてコミットを行う場合はFalseを指定。</param>
    ''' <param name="PO_ErrMsg">エラー時エラーメッセージ</param>
    ''' <returns>
    ''' 0=正常
    ''' -100＝主キー重複エラー(複数端末で同時に追加処理した場合等)
    ''' -115=ロックエラー
    ''' -255=異常
    ''' </returns>
    Public Function FncInsert(ByRef PI_AddStruct As CompanyRecord, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Com01Def.Com01Err
        Dim bBegin As Boolean = False
        Dim strSql As String

        FncInsert = -255

        Try
            PO_ErrMsg = ""

            strSql = ""
            ' Every value is spliced into the SQL text: the code, dates and INPMAN by doubling
            ' single quotes, and the other text fields through Com06.Com06_ForSql.
            strSql = "INSERT INTO M02_KAISYA ("
            strSql &= " KAISYA_CD, "
            strSql &= " KAISYA_KM, "
            strSql &= " KAISYA_NM, "
            strSql &= " KAISYA_RM, "
            strSql &= " POST_NO, "
            strSql &= " ADR1, "
            strSql &= " ADR2, "
            strSql &= " TELNO, "
            strSql &= " FAXNO, "
            strSql &= " MAIL, "
            strSql &= " URL, "
            strSql &= " TAXINVOICE_NO, "
            strSql &= " KOZA_CD, "
            strSql &= " TRK_YMD, "
            strSql &= " MNT_YMD, "
            strSql &= " INPMAN, "
            strSql &= " CNTER "
            strSql &= ") VALUES ("
            strSql &= "'" & Replace(PI_AddStruct.Code, "'", "''") & "', "
            ' The N prefix marks the name, address and contact literals as Unicode strings;
            ' TAXINVOICE_NO and KOZA_CD are written as plain literals.
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.Kana, False) & "', "
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.Name, False) & "', "
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.ShortName, False) & "', "
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.POST_NO, False) & "', "
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.ADR1, False) & "', "
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.ADR2, False) & "', "
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.TELNO, False) & "', "
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.FAXNO, False) & "', "
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.MAIL, False) & "', "
            strSql &= "N'" & Com06.Com06_ForSql(PI_AddStruct.URL, False) & "', "
            strSql &= "'" & Com06.Com06_ForSql(PI_AddStruct.TAXINVOICE_NO, False) & "', "
            strSql &= "'" & Com06.Com06_ForSql(PI_AddStruct.KOZA_CD, False) & "', "
            ' An empty TRK_YMD or MNT_YMD takes the time from GetSvrTime, so a record built with
            ' Initialize gets both stamps at insert; non-empty values, as SetToStruct produces
            ' them, are inserted as given.
            If PI_AddStruct.TRK_YMD <> "" Then
                strSql &= "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                strSql &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                strSql &= "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSql &= " '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            strSql &= "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "
            ' CNTER starts at 0 for a new row; each FncUpdate raises it by one.
            strSql &= "0 "
            strSql &= ") "

            ' With PI_CanCommit False no transaction is begun or ended here, so the caller owns
            ' the transaction and chooses commit or rollback from the returned code.
            If PI_CanCommit = True Then
                '単独更新時(更新管理テーブルが絡まない場合)
                iRtn = Database.BeginTrans()
                If iRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                bBegin = True
            End If

            iRtn = Database.RunSql(strSql)
            ' The specific codes are matched before the catch-all Is <> Ok, so a duplicate key
            ' gives -100 and a lock error -115, while any other non-Ok status keeps -255.
            Select Case iRtn
                Case Com01Def.Com01Err.PrKeyErr
                    '主キーエラー
                    '他の端末で同じキーをもつデータが登録されたため登録できませんでした
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_AddStruct.Code & "])"
                    FncInsert = -100
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_AddStruct.Code & "])"
                    FncInsert = -115
                    Exit Function
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "会社マスタの追加に失敗しました。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_AddStruct.Code & "])"
                    Exit Function
            End Select

            If PI_CanCommit = True Then
                '単独更新時
                '更新管理は行わない
                Database.Commit()
                ' Clearing bBegin after Commit stops the Finally block from rolling back a
                ' transaction that is already committed.
                bBegin = False
            End If
            '正常終了
            FncInsert = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.Name
        Finally
            ' Rollback happens only for a transaction this call began and only when the result is
            ' not 0, which covers early exits after BeginTrans as well as exceptions.
            If FncInsert <> 0 And
                PI_CanCommit = True And bBegin = True Then
                '処理が失敗、単独更新でトランザクション中の場合
                Database.RollBack()
                bBegin = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' 会社マスタ更新
    ''' </summary>
    ''' <param name="PI_UpdStruct">更新するデータ　更新するデータにはCNTERを設定</param>
    ''' <param name="PI_CanCommit">コミットを行う場合Trueを指定。呼び元にてコミットを行う場合はFalseを指定。</param>
    ''' <param name="PO_ErrMsg">エラー時エラーメッセージ</param>
    ''' <returns>
    '''　0＝正常
    ''' -100=他の端末で更新されていた
    ''' -115=自レコードのロック失敗
    ''' -150=自レコード削除されていた
    ''' -255=異常
    ''' </returns>
    ''' <remarks>
    ''' 自レコードは更新前にロックを行う
    ''' </remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As CompanyRecord, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Com01Def.Com01Err
        Dim iKensu As Integer
        Dim bBegin As Boolean = False
        Dim strSql As String
        Dim iCnter As Integer

        FncUpdate = -255

        Try
            PO_ErrMsg = ""

            ' The transaction is begun before the lock so that the UPDLOCK taken in FncLockMyRec
            ' lasts until the Commit or RollBack in this method.
            If PI_CanCommit = True Then
                '単独更新時
                iRtn = Database.BeginTrans()
                If iRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                bBegin = True
            End If

            ' Version check example: the caller loaded the row with CNTER 3, then another terminal
            ' saved it and made CNTER 4; FncLockMyRec sees 4 <> 3 and returns -100, which is
            ' passed straight back, as is -150 for a deleted row. A CNTER of -1 from Initialize
            ' skips the check.
            iCnter = FncLockMyRec(PI_UpdStruct.Code, PO_ErrMsg, PI_UpdStruct.CNTER)
            If iCnter <> 0 Then
                FncUpdate = iCnter
                Exit Function
            End If

            'SQL文の作成
            strSql = ""
            ' TRK_YMD and KAISYA_CD are not in the SET list, so this method never changes the
            ' registration time or the key.
            strSql = "UPDATE M02_KAISYA SET "
            strSql &= " KAISYA_KM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Kana, False) & "', "
            strSql &= " KAISYA_NM = N'" & Com06.Com06_ForSql(PI_UpdStruct.Name, False) & "', "
            strSql &= " KAISYA_RM = N'" & Com06.Com06_ForSql(PI_UpdStruct.ShortName, False) & "', "
            strSql &= " POST_NO = N'" & Com06.Com06_ForSql(PI_UpdStruct.POST_NO, False) & "', "
            strSql &= " ADR1 = N'" & Com06.Com06_ForSql(PI_UpdStruct.ADR1, False) & "', "
            strSql &= " ADR2 = N'" & Com06.Com06_ForSql(PI_UpdStruct.ADR2, False) & "', "
            strSql &= " TELNO = N'" & Com06.Com06_ForSql(PI_UpdStruct.TELNO, False) & "', "
            strSql &= " FAXNO = N'" & Com06.Com06_ForSql(PI_UpdStruct.FAXNO, False) & "', "
            strSql &= " MAIL = N'" & Com06.Com06_ForSql(PI_UpdStruct.MAIL, False) & "', "
            strSql &= " URL = N'" & Com06.Com06_ForSql(PI_UpdStruct.URL, False) & "', "
            strSql &= " TAXINVOICE_NO = '" & Com06.Com06_ForSql(PI_UpdStruct.TAXINVOICE_NO, False) & "', "
            strSql &= " KOZA_CD = '" & Replace(PI_UpdStruct.KOZA_CD, "'", "''") & "', "
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSql &= " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                strSql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            strSql &= " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "
            ' Incrementing CNTER in SQL moves the stored version past the value any other editor
            ' holds, so their later FncUpdate fails the check in FncLockMyRec.
            strSql &= " CNTER = (CNTER + 1) "
            strSql &= "WHERE "
            strSql &= " KAISYA_CD = '" & Replace(PI_UpdStruct.Code, "'", "''") & "' "

            ' iKensu receives the affected-row count; any count other than exactly 1 is reported
            ' as missing data and returns -255.
            iRtn = Database.RunSql(strSql, iKensu)

            Select Case iRtn
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_UpdStruct.Code & "])"
                    FncUpdate = -115
                    Exit Function
                ' Case Ok comes before the catch-all, so a successful one-row update falls through
                ' to the commit below.
                Case Com01Def.Com01Err.Ok
                    If iKensu <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_UpdStruct.Code & "])"
                        Exit Function
                    End If
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "会社マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_UpdStruct.Code & "])"
                    Exit Function
            End Select

            If PI_CanCommit = True Then
                '単独更新時
                '更新管理の処理は行わない
                Database.Commit()
                bBegin = False
            End If

            FncUpdate = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.Name
        Finally
            ' As in FncInsert, the rollback runs only when this call started the transaction and
            ' the result is not Ok.
            If FncUpdate <> Com01Def.Com01Err.Ok And
                PI_CanCommit And bBegin = True Then
                '処理失敗、単独更新で、トランザクション中の場合
                Database.RollBack()
                bBegin = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' 会社マスタ削除
    ''' </summary>
    ''' <param name="PI_Cd">会社コード</param>
    ''' <param name="PI_CanCommit">コミットを行う場合Trueを指定。呼び元にてコミットを行う場合はFalseを指定。</param>
    ''' <param name="PO_ErrMsg">エラー時エラーメッセージ</param>
    ''' <returns>
    ''' 0=正常
    ''' -115=ロック失敗
    ''' -255=異常
    ''' </returns>
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Com01Def.Com01Err
        Dim bBegin As Boolean = False
        Dim strSql As String

        FncDelete = -255
        Try
            PO_ErrMsg = ""

            strSql = ""
            ' Deletion does no lock or CNTER check, so a row that another terminal changed after
            ' it was read is still deleted.
            strSql = "DELETE FROM M02_KAISYA "
            strSql &= "WHERE "
            strSql &= " KAISYA_CD = '" & Replace(PI_Cd, "'", "''") & "' "

            If PI_CanCommit = True Then
                '単独更新時
                iRtn = Database.BeginTrans
                If iRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                bBegin = True
            End If

            iRtn = Database.RunSql(strSql)

            Select Case iRtn
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他の端末で処理中のため、削除処理ができませんでした。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_Cd & "])"
                    FncDelete = -115
                    Exit Function
                ' The row count is not requested, so an Ok status counts as success even when no
                ' row matched; deleting a code that does not exist returns 0.
                Case Com01Def.Com01Err.Ok
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "会社マスタの削除に失敗しました。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_Cd & "])"
                    Exit Function
            End Select

            If PI_CanCommit = True Then
                '単独更新時
                '更新管理の処理は行わない
                Database.Commit()
                bBegin = False
            End If

            '正常終了
            FncDelete = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.Name
        Finally
            If FncDelete <> 0 And
                PI_CanCommit And bBegin = True Then
                '処理失敗、単独更新、トランザクション中の場合
                Database.RollBack()
                bBegin = False
            End If
        End Try
    End Function

    ''' <summary>
    ''' 会社マスタﾃﾞｰﾀを主キーによりロックする
    ''' </summary>
    ''' <param name="PI_Cd">会社コード</param>
    ''' <param name="PO_ErrMsg">エラー時エラーメッセージ</param>
    ''' <param name="PI_OldCnter">ロック時CNTERが該当値でない場合エラーを返す場合、エラーを返すCNTERを指定
    ''' (指定がない場合(-1)はCNTERの比較を行わない)
    ''' </param>
    ''' <returns>0=成功 -100=他の端末で更新されていた -150=削除されていた -255=異常</returns>
    ''' <remarks>主キーによる検索でロックを行うため該当データは１件
    ''' </remarks>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Dim iRtn As Com01Def.Com01Err
        Dim strSql As String
        Dim dsRead As DataSet = Nothing

        FncLockMyRec = -255
        Try
            PO_ErrMsg = ""
            strSql = ""
            ' WITH (UPDLOCK) is a SQL Server table hint that takes an update lock on the matched
            ' row and holds it until the surrounding transaction ends, so other sessions cannot
            ' take the same lock in the meantime.
            strSql = "SELECT CNTER FROM M02_KAISYA WITH (UPDLOCK) "
            strSql &= "WHERE "
            strSql &= " KAISYA_CD = '" & Replace(PI_Cd, "'", "''") & "'  "

            dsRead = New DataSet
            iRtn = Database.ExecuteAdapter(strSql, dsRead)
            Select Case iRtn
                ' A lock error keeps the preset -255, so callers see a general failure with the
                ' lock message in PO_ErrMsg.
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_Cd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Inv
                    'データ削除されていた
                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_Cd & "])"
                    FncLockMyRec = -150
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    ' -1 is the default here and also the CNTER value Initialize sets, and it
                    ' turns the version comparison off.
                    If PI_OldCnter <> -1 Then
                        ' Rows(0) exists at this point because the no-row case already returned
                        ' -150.
                        If CInt(dsRead.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            '初期表示時のCNTERと更新時のCNTERが異なる＝初期表示時点より更新されている
                            PO_ErrMsg = "他の端末から更新処理が行われています。"
                            PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_Cd & "])"
                            FncLockMyRec = -100
                            Exit Function
                        End If
                    End If
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg &= "(会社マスタ　会社コード[" & PI_Cd & "])"
                    Exit Function
            End Select

            dsRead.Dispose()
            dsRead = Nothing

            FncLockMyRec = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine
            PO_ErrMsg &= st.GetFrame(0).GetMethod.Name
        Finally
            Try
                If dsRead IsNot Nothing Then
                    dsRead.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' 会社ﾏｽﾀテーブルのデータ部
    ''' </summary>
    Public Structure CompanyRecord
        Dim Code As String          'コード
        Dim Name As String          '名称
        Dim ShortName As String     '略
        Dim Kana As String          'カナ
        Dim POST_NO As String       '郵便番号
        Dim ADR1 As String          '住所1
        Dim ADR2 As String          '住所2
        Dim TELNO As String         '電話番号
        Dim FAXNO As String         'FAX
        Dim MAIL As String          'メールアドレス
        Dim URL As String           'URL
        Dim TAXINVOICE_NO As String '適格請求書発行事業者番号
        Dim KOZA_CD As String       '口座コード
        Dim TRK_YMD As String       '登録日時
        Dim MNT_YMD As String       '最終変更日時
        Dim INPMAN As String        '担当者コード
        ''' <summary>
        ''' Row version read from the table; -1 after Initialize means no version is known.
        ''' </summary>
        Dim CNTER As Integer        'カウンタ
        ''' <summary>
        ''' Update kind; Initialize sets it to Skip, and no method of this class reads it.
        ''' </summary>
        Dim KousinSiji As MstDef.defKousin  '更新区分
        ''' <summary>
        ''' Empty strings make FncInsert stamp both dates from server time, and CNTER -1 disables
        ''' the version check in FncLockMyRec.
        ''' </summary>
        Public Sub Initialize()
            Code = ""
            Name = ""
            ShortName = ""
            Kana = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            FAXNO = ""
            MAIL = ""
            URL = ""
            TAXINVOICE_NO = ""
            KOZA_CD = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure
End Class
