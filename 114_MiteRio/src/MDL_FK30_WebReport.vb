' Reads WebReport settings from a SQL database and records each uploaded document in the
' App_WR11_CHOBO index table. The document file itself goes to an Azure file share named after the
' contract ID. SubWRUpdateDencho drives the main path: it connects through ConnectToWebReportDB,
' opens a transaction, and loads the contract row into m_WRKeiyakuInfo and the storage account
' into m_WRAzureInfo. It then runs ChoboRecordCheck to retire or delete earlier entries for the
' same document, and WRUploadProcess to allocate a new CHOBO_ID, insert its row, link older rows
' to it and upload the file. Most helpers read those module-level structures, so the loaders must
' run first, and every function returns 0 on success or -255 with a message in its ByRef error
' string.
Imports System.Text
Imports System.IO
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.File

Module MDL_FK30_WebReport


    ''' <summary>
    ''' Caption of the warning box that SubWRUpdateDencho shows when any step has left an error
    ''' message.
    ''' </summary>
    Private Const C_MODULE_NAME As String = "FK30WebReport"

    ''' <summary>
    ''' Supplies the Password= segment of the connection string that ConnectToWebReportDB builds for
    ''' gcnnWReport.
    ''' </summary>
    Private Const C_AZURE_PWD As String = "<DB_PASSWORD>"


    '******************************************************************************
    '　機能：Ｃ１２プログラムマスタの検索を行う
    '
    '　引数：(INP)PI_PgId    --> プログラムＩｄ
    '
    '　　　：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：6 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：-255 --> 例外発生
    '******************************************************************************
    Public Function GetC12Program(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Uses the main connection gcnnMain, not the WebReport one, so it works without
        ' ConnectToWebReportDB. It returns 0 whether or not a row matches. When nothing matches,
        ' m_PgTableInfo stays blank after the reset below, so callers must check PG_ID rather than
        ' the return value.
        Const FUNCTION_NAME As String = "GetC12Program"

        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder

        ' Stays -255 unless every step succeeds. Each early Exit Try leaves it at -255 and puts
        ' the reason in PO_ErrMsg.
        Dim iRtn As Integer = -255

        Dim Ds As DataSet = Nothing

        Try
            'このモジュールの出力引数、またプロパティの初期化
            m_PgTableInfo.initiralize()

            'プログラムID入力チェック
            If PI_PgId = "" Then
                ' An empty ID is rejected before any SQL runs. The call then returns -255 with
                ' this message and with m_PgTableInfo already cleared.
                PO_ErrMsg = "PgIdが空白です"
                Exit Try
            End If

            'Ｃ１２プログラムマスタ（ＣＬＩＥＮＴＤＢ）の読み込み
            strSQL.Length = 0
            ' DISTINCT still allows several rows if one PG_ID carries more than one PG_NM; only
            ' the first row returned is used below.
            strSQL.Append("SELECT DISTINCT PG_NM, PG_ID ")
            strSQL.Append("FROM C12_PROGRAM ")
            strSQL.Append("WHERE ")
            ' SqlQuote doubles single quotes in the ID so it stays inside the literal. The company
            ' code gstrKaiCd on the next line is inserted as it is.
            strSQL.Append(" PG_ID = '" & SqlQuote(PI_PgId) & "' AND ")
            strSQL.Append(" KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.Append("ORDER BY PG_ID ")

            If Not Ds Is Nothing Then
                Ds.Dispose()
                Ds = Nothing
            End If
            Ds = New DataSet
            ' Only a negative result from ExecuteAdapter counts as a read failure; an empty result
            ' is not an error here.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_ErrMsg = "プログラムテーブルの読み込みに失敗しました"
                Exit Try
            End If

            ' Values are trimmed, so trailing spaces in the columns do not reach m_PgTableInfo.
            If Ds.Tables(0).Rows.Count <> 0 Then
                m_PgTableInfo.PG_ID = Ds.Tables(0).Rows(0)("PG_ID").ToString.Trim
                m_PgTableInfo.PG_NM = Ds.Tables(0).Rows(0)("PG_NM").ToString.Trim
            End If

            iRtn = 0

        Catch ex As Exception
            ' A StackTrace created inside the Catch has the current method as frame 0. The message
            ' is therefore the exception text, a blank line, then the type and name of the method
            ' that caught it.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Return iRtn


    End Function

    '******************************************************************************
    '　機能：WebReport用のデータベースと接続する。
    '
    '　引数：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：0 --> 正常終了
    '　　　：-255 --> 例外発生
    '******************************************************************************

    'データベース
    Public gcnnWReport As Com01          'DB接続クラス
    Public CG_AMAZONINFO_SERVER As String = "dbserver.example"
    Public CG_AMAZONINFO_DB As String = "AmazonInfo"
    ''' <summary>
    ''' Replaces gcnnWReport with a new connection object built from gunyWR_SERVER_NAME,
    ''' gunyWR_DB_NAME, gunyWR_DB_USER_NAME and C_AZURE_PWD. Every WebReport query in this module
    ''' goes through gcnnWReport, so this must run first. SubWRUpdateDencho closes and disposes the
    ''' object when its run ends.
    ''' </summary>
    Public Function ConnectToWebReportDB(ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME As String = "ConnectToWebReportDB"

        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder
        Dim strServer As String
        Dim strDb As String

        Dim iRtn As Integer = -255

        Try

            'Azure_AmazonInfoとの接続文字列の設定
            strServer = "Data Source=" & gunyWR_SERVER_NAME & ";"
            strDb = "Initial Catalog=" & gunyWR_DB_NAME & ";"
            Dim strUser As String = "User ID=" & gunyWR_DB_USER_NAME & ";"
            Dim strPass As String = "Password=" & C_AZURE_PWD & ";"

            'ODBC共通クラスのインスタンス作成
            gcnnWReport = New Com01
            ' When SetConnectionString reports failure, the error is shown in a message box and
            ' the method still returns 0 with PO_ErrMsg untouched. SubWRUpdateDencho then carries
            ' on, and the log directory below is never set.
            If gcnnWReport.SetConnectionString(strServer & strDb & strUser & strPass, "") < 0 Then
                'DB接続が失敗した場合でも全件登録を継続する
                MsgBox(gcnnWReport.ErrorMessage)
                iRtn = 0
                Exit Try
            End If

            'ODBCログの出力先ディレクトリを設定
            gcnnWReport.m_logDir = gstrMyLogDirNm

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try
        Return iRtn
    End Function

    '******************************************************************************
    '　機能：WebReportの運用設定Managerから契約者情報を取得する
    '
    '　引数：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：7 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：-255 --> 例外発生
    '******************************************************************************
    Public Function GetWRKeiyakuInfo(ByRef PO_ErrMsg As String) As Integer
        ' Loads the contract row for gunyWR_KEIYAKU_ID into m_WRKeiyakuInfo. The index, user,
        ' template and storage methods all read m_WRKeiyakuInfo.KEIYAKU_ID, so this must succeed
        ' before them. A failure leaves the structure as Initialize set it.
        Const FUNCTION_NAME = "GetWRKeiyakuInfo"
        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder

        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255
        Try
            'このモジュールの出力引数、またプロパティの初期化
            m_WRKeiyakuInfo.Initialize()

            'WebReportの運用設定Manager[契約者]の読み込み
            strSQL.Length = 0
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" AP.KEIYAKU_ID, AP.KEIYAKU_NM, AP.KEIYAKU_SIZE, AP.KEIYAKU_SIYO_KBN ")
            strSQL.AppendLine(" ,AP.KEIYAKU_KBN, AP.KEIYAKU_KF_UserName, AP.KEIYAKU_KF_TOKSK_CD ")
            strSQL.AppendLine(" ,AP.TK_YMD_S, AP.TK_YMD_1, AP.TK_YMD_2 ")
            strSQL.AppendLine(" ,AP.KY_YMD_S, AP.KY_YMD_1, AP.KY_YMD_2 ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" ApplicationWRUsers As AP ")
            strSQL.AppendLine("WHERE ")
            ' UserRole 1 selects the contract holder's own row. Rows added by InsertWRTokskUser
            ' carry role 0, so they are never picked up here.
            strSQL.AppendLine(" AP.UserRole = '" & CStr(1) & "' AND ")
            strSQL.AppendLine(" AP.KEIYAKU_ID = '" & gunyWR_KEIYAKU_ID & "' ")

            If Not Ds Is Nothing Then
                Ds.Dispose()
                Ds = Nothing
            End If
            Ds = New DataSet
            If gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_ErrMsg = "WebReportユーザマスタ（契約者）の読み込みに失敗しました。全件登録を中止します。"
                Exit Try
            End If
            '※契約者データが存在しない場合は処理をしない
            If Ds.Tables(0).Rows.Count <= 0 Then
                PO_ErrMsg = "WebReportユーザマスタ（ApplicationWRUsers）に契約者が登録されていません。システム管理者に連絡してください。"
                Exit Try
            End If

            ' Always true once past the check above. If DISTINCT still leaves several rows, only
            ' the first is used.
            If Ds.Tables(0).Rows.Count <> 0 Then
                m_WRKeiyakuInfo.KEIYAKU_ID = Ds.Tables(0).Rows(0)("KEIYAKU_ID").ToString.Trim
                m_WRKeiyakuInfo.KEIYAKU_NM = Ds.Tables(0).Rows(0)("KEIYAKU_NM").ToString.Trim
                m_WRKeiyakuInfo.KEIYAKU_SIZE = Ds.Tables(0).Rows(0)("KEIYAKU_SIZE").ToString.Trim
                ' The raw column value is converted straight to genmWRRiyoKbn. A null or
                ' non-numeric value throws, and the Catch block turns that into -255.
                m_WRKeiyakuInfo.KEIYAKU_SIYO_KBN = CType(Ds.Tables(0).Rows(0)("KEIYAKU_SIYO_KBN"), genmWRRiyoKbn)
                m_WRKeiyakuInfo.KEIYAKU_KBN = Ds.Tables(0).Rows(0)("KEIYAKU_KBN").ToString.Trim
                m_WRKeiyakuInfo.KEIYAKU_KF_UserName = Ds.Tables(0).Rows(0)("KEIYAKU_KF_UserName").ToString.Trim
                m_WRKeiyakuInfo.KEIYAKU_KF_TOKSK_CD = Ds.Tables(0).Rows(0)("KEIYAKU_KF_TOKSK_CD").ToString.Trim
                m_WRKeiyakuInfo.TK_YMD_S = Ds.Tables(0).Rows(0)("TK_YMD_S").ToString.Trim
                m_WRKeiyakuInfo.TK_YMD_1 = Ds.Tables(0).Rows(0)("TK_YMD_1").ToString.Trim
                m_WRKeiyakuInfo.TK_YMD_2 = Ds.Tables(0).Rows(0)("TK_YMD_2").ToString.Trim
                m_WRKeiyakuInfo.KY_YMD_S = Ds.Tables(0).Rows(0)("KY_YMD_S").ToString.Trim
                m_WRKeiyakuInfo.KY_YMD_1 = Ds.Tables(0).Rows(0)("KY_YMD_1").ToString.Trim
                m_WRKeiyakuInfo.KY_YMD_2 = Ds.Tables(0).Rows(0)("KY_YMD_2").ToString.Trim
            End If


            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Ds is disposed on every path, including the early exits. Any error from Dispose is
            ' swallowed so it cannot replace the real result or message.
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn
    End Function

    '******************************************************************************
    '　機能：WebReportの運用設定Managerからストレージ情報を取得する
    '
    '　引数：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：7 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：-255 --> 例外発生
    '******************************************************************************
    Public Function GetWRAzureInfo(ByRef PO_ErrMsg As String) As Integer
        ' Loads the storage account name and key from the single settings row with UNYO_ID '1'
        ' into m_WRAzureInfo. DeleteChoboFile, UploadWRChobo and DownloadWRChobo build their Azure
        ' connection strings from ST_USER and ST_KEY, so this must run before any of them.
        Const FUNCTION_NAME = "GetWRAzureInfo"
        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder

        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255
        Try
            'このモジュールの出力引数、またプロパティの初期化
            m_WRAzureInfo.Initialize()

            'WebReport運用設定[全社共通]のストレージ情報を取得
            strSQL.Length = 0
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" U.UNYO_ID, U.ST_USER, U.ST_KEY ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" App_WR01_UNYO As U ")
            strSQL.AppendLine("WHERE ")
            ' This row is shared by every contract; no KEIYAKU_ID filter applies to it.
            strSQL.AppendLine(" U.UNYO_ID = '1' ")

            If Not Ds Is Nothing Then
                Ds.Dispose()
                Ds = Nothing
            End If
            Ds = New DataSet
            If gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_ErrMsg = "WebReport運用設定[全社共通]の読み込みに失敗しました。全件登録を中止します。"
                Exit Try
            End If
            '※ストレージ情報データが存在しない場合は処理をしない
            If Ds.Tables(0).Rows.Count <= 0 Then
                PO_ErrMsg = "WebReport運用設定の登録内容に問題があります。システム管理者に連絡してください。（運用設定ストレージ情報エラー）"
                Exit Try
            End If

            If Ds.Tables(0).Rows.Count <> 0 Then
                ' UNYO_ID can only be "1" here, because the query filters on that value.
                m_WRAzureInfo.UNYO_ID = Ds.Tables(0).Rows(0)("UNYO_ID").ToString.Trim
                m_WRAzureInfo.ST_USER = Ds.Tables(0).Rows(0)("ST_USER").ToString.Trim
                m_WRAzureInfo.ST_KEY = Ds.Tables(0).Rows(0)("ST_KEY").ToString.Trim
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn
    End Function

    '******************************************************************************
    '　機能：WebReportの運用設定Managerからメール情報を取得する
    '
    '　引数：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：9 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：-255 --> 例外発生
    '******************************************************************************
    Public Function GetWRMailInfo(ByRef PO_ErrMsg As String) As Integer
        ' Reads the current contract's mail settings from App_WR01_UNYO_K into m_WRMailInfo.
        ' InsertWRTokskUser writes HASH_PASS from here as each new user's password, so this must
        ' load before that insert.
        Const FUNCTION_NAME = "GetWRMailInfo"
        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder

        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255
        Try
            'このモジュールの出力引数、またプロパティの初期化
            m_WRMailInfo.Initialize()

            'WebReport運用設定[契約者用]のメール情報を取得
            strSQL.Length = 0
            strSQL.AppendLine("SELECT DISTINCT ")
            ' Eight columns are read; the two numeric ones, port and security, are converted with
            ' CInt below, and the rest are trimmed text.
            strSQL.AppendLine(" UK.MAIL, UK.MAIL_ACCOUNT, UK.MAIL_PASS, UK.SMTP_SERVER, UK.MAIL_PORT, UK.MAIL_SECURITY, UK.INIT_PASS, UK.HASH_PASS ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" App_WR01_UNYO_K As UK ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" UK.KEIYAKU_ID_K = '" & gunyWR_KEIYAKU_ID & "' ")

            If Not Ds Is Nothing Then
                Ds.Dispose()
                Ds = Nothing
            End If
            Ds = New DataSet
            If gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_ErrMsg = "WebReport運用設定[契約者用]の読み込みに失敗しました。全件登録を中止します。"
                Exit Try
            End If
            '※メール情報データが存在しない場合は処理をしない
            If Ds.Tables(0).Rows.Count <= 0 Then
                PO_ErrMsg = "WebReport運用設定[契約者用]の読み込みに失敗しました。全件登録を中止します。"
                Exit Try
            End If

            If Ds.Tables(0).Rows.Count <> 0 Then
                m_WRMailInfo.MAIL = Ds.Tables(0).Rows(0)("MAIL").ToString.Trim
                m_WRMailInfo.MAIL_ACCOUNT = Ds.Tables(0).Rows(0)("MAIL_ACCOUNT").ToString.Trim
                m_WRMailInfo.MAIL_PASS = Ds.Tables(0).Rows(0)("MAIL_PASS").ToString.Trim
                m_WRMailInfo.SMTP_SERVER = Ds.Tables(0).Rows(0)("SMTP_SERVER").ToString.Trim
                ' CInt throws on a null port or security value. The Catch then returns -255 with
                ' the exception text, leaving the earlier fields already filled.
                m_WRMailInfo.MAIL_PORT = CInt(Ds.Tables(0).Rows(0)("MAIL_PORT"))
                m_WRMailInfo.MAIL_SECURITY = CInt(Ds.Tables(0).Rows(0)("MAIL_SECURITY"))
                m_WRMailInfo.INIT_PASS = Ds.Tables(0).Rows(0)("INIT_PASS").ToString.Trim
                m_WRMailInfo.HASH_PASS = Ds.Tables(0).Rows(0)("HASH_PASS").ToString.Trim
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn
    End Function

    '******************************************************************************
    '　機能：FKの得意先マスタにWebReportのユーザー名を追加する
    '
    '　引数：(INP)PI_suID     --> 得意先ＩＤ
    '       ：(INP)PI_sUserName -> 得意先ユーザー名
    '       ：(INP)PI_wrUserMail -> WebReportユーザーメールアドレス
    '　　　：(OUT)PO_ErrMsg  --> エラーメッセージ
    '
    '　戻値：2 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：-255 --> 例外発生
    '******************************************************************************
    Public Function InsertWRTokskUser(ByVal PI_suID As String, ByVal PI_sUserName As String, ByVal PI_wrUserMail As String, ByVal PI_wrUserRm As String, ByRef PO_ErrMsg As String) As Integer
        ' Adds one WebReport user row for a customer. Apart from the four text arguments, every
        ' value comes from m_WRKeiyakuInfo and m_WRMailInfo. GetWRKeiyakuInfo and GetWRMailInfo
        ' must therefore have run, or the contract columns and password go in blank. Timestamps
        ' come from gcnnMain.GetSvrTime, the main database server's clock.
        Const FUNCTION_NAME = "InsertWRTokskUser"
        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder

        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255
        Try

            'WebReportユーザーマスタ（契約者）に追加実行
            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO ApplicationWRUsers (")
            ' The caller supplies the primary key as PI_suID, so the database rejects the insert
            ' if that Id already exists.
            strSQL.AppendLine(" Id, ") '主キーのため、Insert時にセット
            strSQL.AppendLine(" UserName, ")
            strSQL.AppendLine(" UserMail, ")
            strSQL.AppendLine(" Password, ")
            strSQL.AppendLine(" ConfirmPassword, ")
            strSQL.AppendLine(" UserRole, ")
            strSQL.AppendLine(" KEIYAKU_ID, ")
            strSQL.AppendLine(" KEIYAKU_NM, ")
            strSQL.AppendLine(" KEIYAKU_SIZE, ")
            strSQL.AppendLine(" KEIYAKU_SIYO_KBN, ")
            strSQL.AppendLine(" KEIYAKU_KBN, ")
            strSQL.AppendLine(" KEIYAKU_KF_UserName, ")
            strSQL.AppendLine(" KEIYAKU_KF_TOKSK_CD, ")
            strSQL.AppendLine(" TK_YMD_S, ")
            strSQL.AppendLine(" TK_YMD_1, ")
            strSQL.AppendLine(" TK_YMD_2, ")
            strSQL.AppendLine(" KY_YMD_S, ")
            strSQL.AppendLine(" KY_YMD_1, ")
            strSQL.AppendLine(" KY_YMD_2, ")
            strSQL.AppendLine(" TOKSK_USER_MAIL_1, ")
            strSQL.AppendLine(" TOKSK_USER_MAIL_2, ")
            strSQL.AppendLine(" TOKSK_USER_MAIL_3, ")
            strSQL.AppendLine(" TOKSK_RM, ")
            strSQL.AppendLine(" TOKSK_SIYO_KBN, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD ")
            strSQL.AppendLine(") VALUES (")
            strSQL.AppendLine("'" & SqlQuote(PI_suID) & "', ")
            strSQL.AppendLine("'" & SqlQuote(PI_sUserName) & "', ")
            strSQL.AppendLine("'" & SqlQuote(PI_wrUserMail) & "', ")
            ' Password and ConfirmPassword both receive the stored HASH_PASS, so every user
            ' created here starts with the same password value.
            strSQL.AppendLine("'" & m_WRMailInfo.HASH_PASS & "', ")
            strSQL.AppendLine("'" & m_WRMailInfo.HASH_PASS & "', ")
            ' Role 0 marks an ordinary user. GetWRKeiyakuInfo reads only role 1, so these rows
            ' never stand in for the contract holder row.
            strSQL.AppendLine("'0', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KEIYAKU_ID & "', ")
            ' Names are written as N'' literals so that non-ASCII text is stored as Unicode.
            strSQL.AppendLine("N'" & Com06_ForSql(m_WRKeiyakuInfo.KEIYAKU_NM, False) & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KEIYAKU_SIZE & "', ")
            ' KEIYAKU_SIYO_KBN is an enum, so concatenation writes its numeric value inside the
            ' quotes.
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KEIYAKU_SIYO_KBN & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KEIYAKU_KBN & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KEIYAKU_KF_UserName & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KEIYAKU_KF_TOKSK_CD & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.TK_YMD_S & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.TK_YMD_1 & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.TK_YMD_2 & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KY_YMD_S & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KY_YMD_1 & "', ")
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KY_YMD_2 & "', ")
            ' The three customer mail address columns start empty.
            strSQL.AppendLine("'', ")
            strSQL.AppendLine("'', ")
            strSQL.AppendLine("'', ")
            strSQL.AppendLine("N'" & Com06_ForSql(PI_wrUserRm, False) & "', ")
            ' TOKSK_SIYO_KBN '1' is the value GetWRUser requires, so a user added here is found by
            ' GetWRUser straight away.
            strSQL.AppendLine("'1', ")
            strSQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
            strSQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "' ")
            strSQL.AppendLine(") ")


            ' Only a negative result counts as failure; the number of inserted rows is not
            ' checked.
            If gcnnWReport.RunSql(strSQL.ToString) < 0 Then
                PO_ErrMsg = "WebReportユーザマスタ（契約者）の追加に失敗しました。全件登録を中止します。"
                Exit Try
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try
        Return iRtn


    End Function

    '******************************************************************************
    '　機能：WebReportのメール本文マスタからメール本文を取得する
    '
    '
    '　戻値：2 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：-255 --> 例外発生
    '******************************************************************************
    Public Function GetWRMailHonbun(ByVal PI_Title As String, ByRef PO_WRMailHonbun As gtypWRMailHonbun, ByRef PO_ErrMsg As String) As Integer
        ' Fetches the mail template whose Title equals PI_Title for the current contract. Only Id,
        ' KEIYAKU_ID, Title, Setumei, Kenmei, Description and Syomei are copied into
        ' PO_WRMailHonbun. The other fields keep whatever the caller had in them, so callers
        ' should run initialize on it first.
        Const FUNCTION_NAME = "GetWRMailHonbun"
        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder

        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255
        Try
            'WebReport運用設定[利用者用]のメール情報を取得
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" Id AS Id, ")
            strSQL.AppendLine(" KEIYAKU_ID AS KEIYAKU_ID, ")
            strSQL.AppendLine(" Title AS Title, ")
            strSQL.AppendLine(" Setumei AS Setumei, ")
            strSQL.AppendLine(" Kenmei AS Kenmei, ")
            strSQL.AppendLine(" Description AS Description, ")
            strSQL.AppendLine(" Syomei AS Syomei, ")
            strSQL.AppendLine(" Image AS Image, ")
            strSQL.AppendLine(" IsActive AS IsActive, ")
            strSQL.AppendLine(" PostedBy AS PostedBy, ")
            strSQL.AppendLine(" PostedOn AS PostedOn, ")
            strSQL.AppendLine(" SYORI_YMD AS SYORI_YMD ")
            strSQL.AppendLine("FROM App_WR03_MSG ")
            strSQL.AppendLine("WHERE  ")
            ' Title is escaped with SqlQuote; the contract ID comes from m_WRKeiyakuInfo, so
            ' GetWRKeiyakuInfo must have run.
            strSQL.AppendLine(" Title = '" & SqlQuote(PI_Title) & "' AND ")
            strSQL.AppendLine(" KEIYAKU_ID = '" & m_WRKeiyakuInfo.KEIYAKU_ID & "' ")
            strSQL.AppendLine("ORDER BY Title ")
            If Not Ds Is Nothing Then
                Ds.Dispose()
                Ds = Nothing
            End If
            Ds = New DataSet
            If gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_ErrMsg = "WebReportメール本文マスタの読み込みに失敗しました。全件登録を中止します。"
                Exit Try
            End If
            '※メール情報データが存在しない場合は処理をしない
            If Ds.Tables(0).Rows.Count <= 0 Then
                PO_ErrMsg = "WebReportメール本文マスタ]の読み込みに失敗しました。全件登録を中止します。"
                Exit Try
            End If

            If Ds.Tables(0).Rows.Count <> 0 Then
                ' CInt throws on a null Id, which the Catch turns into -255.
                PO_WRMailHonbun.Id = CInt(Ds.Tables(0).Rows(0)("Id"))
                ' These text fields are copied without Trim, unlike the settings loaders, so any
                ' trailing spaces are kept.
                PO_WRMailHonbun.KEIYAKU_ID_K = Ds.Tables(0).Rows(0)("KEIYAKU_ID").ToString
                PO_WRMailHonbun.Title = Ds.Tables(0).Rows(0)("Title").ToString
                PO_WRMailHonbun.Setumei = Ds.Tables(0).Rows(0)("Setumei").ToString
                PO_WRMailHonbun.Kenmei = Ds.Tables(0).Rows(0)("Kenmei").ToString
                PO_WRMailHonbun.Description = Ds.Tables(0).Rows(0)("Description").ToString
                PO_WRMailHonbun.Syomei = Ds.Tables(0).Rows(0)("Syomei").ToString

            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return iRtn
    End Function

    '******************************************************************************
    '　機能：WebReport電子帳簿を検索する
    '
    '　引数：(INP)PI_TKbn    --> T_KBN ※空白の場合検索条件にいれない
    '　　　：(INP)PI_UserNm  --> WebReportユーザー名 ※空白の場合検索条件にいれない
    '　　　：(INP)PI_PgId    --> PG_ID
    '　　　：(INP)PI_DataNo  --> DATA_NO
    '　　　：(INP)PI_PgNm    --> PG_NM
    '  　　　：(INP)PI_Status  --> STATUS (不要な場合は空白で呼ぶ)
    '
    '　　　：(OUT)PO_ds_Chobo   --> 該当レコード
    '　　　：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：15 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function GetWRChoboInfo(ByVal PI_TKbn As String, ByVal PI_UserName As String, ByVal PI_PgId As String, _
                                    ByVal PI_DataNo As String, ByVal PI_PgNm As String, ByRef PO_ds_Chobo As DataSet, ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_Status As String = "", Optional PI_ChoboId As String = "") As Integer
        ' Returns the index rows that match a document's keys, as a copy in PO_ds_Chobo. T_KBN,
        ' user name, program ID, program name, status and CHOBO_ID are each added only when
        ' non-blank; DATA_NO and the contract ID are always required. Example: with only PgId "P1"
        ' and DataNo "7" given, the filter becomes PG_ID = 'P1' AND DATA_NO = '7' AND KEIYAKU_ID =
        ' the contract.
        Const FUNCTION_NAME As String = "GetWRChoboInfo"
        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder
        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255

        Try
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" WR11.CHOBO_ID, WR11.KEIYAKU_ID, WR11.UP_FILE_NM, " & _
                            " WR11.DW_FILE_NM  ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" App_WR11_CHOBO AS WR11 ")
            strSQL.AppendLine("WHERE ")
            ' Each optional clause ends in AND. The mandatory KEIYAKU_ID clause appended last
            ' closes the chain, so any subset of the optional clauses still gives valid SQL.
            If Not PI_TKbn = "" Then
                strSQL.AppendLine(" WR11.T_KBN = '" & SqlQuote(PI_TKbn) & "' AND ")
            End If
            ' Trim is called on PI_UserName, so passing Nothing throws and returns -255. The other
            ' optional arguments are only compared with "", which Nothing passes.
            If Not PI_UserName.Trim = "" Then
                strSQL.AppendLine(" WR11.USER_NAME = '" & SqlQuote(PI_UserName) & "' AND ")
            End If
            If Not PI_PgId = "" Then
                strSQL.AppendLine(" WR11.PG_ID = '" & SqlQuote(PI_PgId) & "' AND ")
            End If
            strSQL.AppendLine(" WR11.DATA_NO = '" & SqlQuote(PI_DataNo) & "' AND ")
            If Not PI_PgNm = "" Then
                strSQL.AppendLine(" WR11.PG_NM = '" & SqlQuote(PI_PgNm) & "' AND ")
            End If
            If Not PI_Status = "" Then
                strSQL.AppendLine(" WR11.STATUS = '" & SqlQuote(PI_Status) & "' AND ")
            End If
            If Not PI_ChoboId = "" Then
                strSQL.AppendLine(" WR11.CHOBO_ID = '" & SqlQuote(PI_ChoboId) & "' AND ")
            End If
            ' The contract filter uses gunyWR_KEIYAKU_ID directly, the same value GetWRKeiyakuInfo
            ' loads into m_WRKeiyakuInfo.
            strSQL.AppendLine(" WR11.KEIYAKU_ID = '" & gunyWR_KEIYAKU_ID & "' ")
            strSQL.AppendLine(" ORDER BY WR11.CHOBO_ID ")

            Ds = New DataSet
            If gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_ErrMsg = "WebReport電子帳簿Indexの読み込みに失敗しました。"
                Exit Try
            End If
            ' The caller gets its own copy, separate from Ds, which Finally disposes. An empty
            ' result still returns 0 with an empty table.
            PO_ds_Chobo = Ds.Copy

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRtn

    End Function

    '******************************************************************************
    '　機能：帳簿ＩＤを検索する
    '
    '　引数：(INP)PI_TKbu     --> T_KBN
    '　　　：(INP)PI_UserName --> FK得意先マスタに登録のWebReportユーザー名
    '　　　：(INP)PI_PgId     --> PG_ID
    '　　　：(INP)PI_DataNo   --> DATA_NO
    '  　　　：(INP)PI_PgNm     --> PG_NM
    '  　　　：(OUT)PO_KokaiAriFl   --> 0:全非公開 1:公開あり 9:なし
    '　戻値：15 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function GetWRChoboExistCheck(ByVal PI_TKbu As String, ByVal PI_UserName As String, ByVal PI_PgId As String, _
                                    ByVal PI_DataNo As String, ByVal PI_PgNm As String, _
                                    ByRef PO_iKokaiAriFl As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Summarises whether any existing index row for one document key is published. The key is
        ' T_KBN, optional user, PG_ID, DATA_NO, PG_NM and contract. Rows are grouped and
        ' MAX(KOKAI_KBN) is taken, so a group holding the values 0, 0 and 1 yields 1.
        Const FUNCTION_NAME As String = "GetChoboInfo"
        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder
        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255
        Try

            strSQL.Length = 0
            strSQL.AppendLine("SELECT  ")
            ' Only the aggregate MAX_KOKAI_KBN is read back below; the other selected columns just
            ' repeat the filter values.
            strSQL.AppendLine(" WR11.KEIYAKU_ID, WR11.T_KBN, WR11.PG_ID, WR11.DATA_NO, MAX(WR11.KOKAI_KBN) AS MAX_KOKAI_KBN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" App_WR11_CHOBO As WR11 ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" WR11.T_KBN = '" & SqlQuote(PI_TKbu) & "' AND ")
            If Not PI_UserName.Trim = "" Then
                strSQL.AppendLine(" WR11.USER_NAME = '" & SqlQuote(PI_UserName) & "' AND ")
            End If
            strSQL.AppendLine(" WR11.PG_ID = '" & SqlQuote(PI_PgId) & "' AND ")
            strSQL.AppendLine(" WR11.DATA_NO = '" & SqlQuote(PI_DataNo) & "' AND ")
            strSQL.AppendLine(" WR11.PG_NM = '" & SqlQuote(PI_PgNm) & "' AND ")
            strSQL.AppendLine(" WR11.KEIYAKU_ID = '" & m_WRKeiyakuInfo.KEIYAKU_ID & "' ")
            strSQL.AppendLine("GROUP BY  ")
            ' Every grouped column is fixed by the WHERE clause, so the query returns one row or
            ' none, even when USER_NAME is left out.
            strSQL.AppendLine(" WR11.KEIYAKU_ID, WR11.T_KBN, WR11.PG_ID, WR11.DATA_NO, WR11.PG_NM")

            If Not Ds Is Nothing Then
                Ds.Dispose()
                Ds = Nothing
            End If
            Ds = New DataSet
            If gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_ErrMsg = "WebReport帳簿Ｉｎｄｅｘの読み込みに失敗しました。全件登録を中止します。"
                Exit Try
            End If
            ' No rows gives 9, meaning no index entry. Otherwise the flag is 1 when the highest
            ' KOKAI_KBN is 1 or more, and 0 when all rows are unpublished; a MAX of 2 gives 1 and
            ' a MAX of 0 gives 0.
            If Ds.Tables(0).Rows.Count = 0 Then
                PO_iKokaiAriFl = 9
            Else
                If Ds.Tables(0).Rows.Count <= 0 Then
                    PO_ErrMsg = "WebReport帳簿Ｉｎｄｅｘの読み込みに失敗しました。全件登録を中止します。"
                    Exit Try
                End If

                ' The MAX value is converted from trimmed text. A null MAX becomes "", CInt
                ' throws, and the Catch returns -255.
                If CInt(Ds.Tables(0).Rows(0)("MAX_KOKAI_KBN").ToString.Trim) >= 1 Then
                    PO_iKokaiAriFl = 1
                Else
                    PO_iKokaiAriFl = 0
                End If

            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRtn

    End Function


    '******************************************************************************
    '　機能：帳簿ＩＤのマスタ登録状況を検索
    '
    '　引数：(Inp)PI_chboId     --> CHOBO_ID
    '　　　：(OUT)PO_iKokai     --> 0:非公開　1:公開
    '　戻値：15 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function GetWRChobo_KokaiKbn(ByVal PI_ChoboId As String, ByRef PO_KokaiKbn As genmWRKokaiKbn, ByRef PO_ErrMsg As String) As Integer
        ' Reads KOKAI_KBN for one CHOBO_ID. When no row matches it still returns 0 and leaves
        ' PO_KokaiKbn as the caller set it, so callers should preset it to a value they can
        ' recognise.
        Const FUNCTION_NAME As String = "GetWRChobo_KokaiKbn"
        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder
        Dim Ds As DataSet = Nothing
        Dim iRtn As Integer = -255
        Try

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" CHOBO_ID, KOKAI_KBN  ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" App_WR11_CHOBO ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" CHOBO_ID = '" & SqlQuote(PI_ChoboId) & "' AND ")
            strSQL.AppendLine(" KEIYAKU_ID = '" & gunyWR_KEIYAKU_ID & "' ")

            Ds = New DataSet
            If gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_ErrMsg = "WebReport電子帳簿Indexの読み込みに失敗しました。"
                Exit Try
            End If
            If Ds.Tables(0).Rows.Count <> 0 Then
                ' The column is turned into text and then into genmWRKokaiKbn; text that is not a
                ' number throws and gives -255.
                PO_KokaiKbn = CType(Ds.Tables(0).Rows(0)("KOKAI_KBN").ToString, genmWRKokaiKbn)
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRtn

    End Function

    '******************************************************************************
    '　機能：WebReport電子帳簿を更新（ステータスを無効にする）
    '
    '　引数：(INP)PI_ChoboId     --> CHOBO_ID
    '　　　：(INP)PI_Inmpan      --> INPMAN
    '　　　：(OUT)PO_ErrMsg      --> エラーメッセージ
    '
    '　戻値：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function UpdateWRChobo_StatusMukou(ByVal PI_ChoboId As String, ByVal PI_Inmpan As String _
                                                  , ByRef PO_ErrMsg As String) As Integer
        ' Marks one index row inactive (STATUS 0) and stamps MNT_YMD from gcnnMain's server time.
        ' It also records the operator in INPMAN and adds one to CNTER. The row is matched on
        ' CHOBO_ID alone, without the contract filter the readers use.
        Const FUNCTION_NAME As String = "UpdateWRChobo_Status"

        Dim strSQL As New StringBuilder
        Dim Ds As DataSet = Nothing
        Dim iUpdCnt As Integer

        Dim iRtn As Integer = -255
        Try
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE App_WR11_CHOBO ")
            ' Setting STATUS to 0 keeps the row, and its stored file, in place; only DeleteWRChobo
            ' and DeleteChoboFile remove them.
            strSQL.AppendLine("SET STATUS = 0, ")
            strSQL.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', ")
            strSQL.AppendLine(" INPMAN = '" & SqlQuote(PI_Inmpan) & "', ")
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")
            strSQL.AppendLine("WHERE CHOBO_ID = '" & SqlQuote(PI_ChoboId) & "' ")

            ' The first matching Case wins, so LockErr stays ahead of the Case Is <> 0 catch-all
            ' to get its own message.
            Select Case gcnnWReport.RunSql(strSQL.ToString, iUpdCnt)

                Case Com01Def.Com01Err.LockErr
                    '（エラー）端末もしくは自端末で処理中のため、更新処理ができません
                    PO_ErrMsg = "端末もしくは自端末で処理中のため、ユーザマスタの更新処理ができませんでした。全件登録を中止します。"
                    Exit Try

                Case Is <> 0
                    '（エラー）更新エラー
                    PO_ErrMsg = "ユーザマスタの更新に失敗しました。全件登録を中止します。"
                    Exit Try
                Case Else
                    ' A statement that succeeds but touches no rows, because the CHOBO_ID no
                    ' longer exists, is still treated as a failure.
                    If iUpdCnt = 0 Then
                        PO_ErrMsg = "ユーザマスタの更新データがありませんでした。全件登録を中止します。"
                        Exit Try
                    End If
                    iRtn = 0
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRtn
    End Function

    '******************************************************************************
    '　機能：WebReport電子帳簿を更新（公開区分を公開にする）
    '
    '　引数：(INP)PI_ChoboId     --> CHOBO_ID
    '　　　：(INP)PI_Inmpan      --> INPMAN
    '　　　：(OUT)PO_ErrMsg      --> エラーメッセージ
    '
    '　戻値：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function UpdateWRChobo_Kokai(ByVal PI_ChoboId As String, ByVal PI_Inmpan As String _
                                                  , ByRef PO_ErrMsg As String) As Integer
        ' Follows the same pattern as UpdateWRChobo_StatusMukou but sets KOKAI_KBN to 1
        ' (published) and leaves STATUS as it is. It still refreshes MNT_YMD and INPMAN and adds
        ' one to CNTER.
        Const FUNCTION_NAME As String = "UpdateWRChobo_Status"

        Dim strSQL As New StringBuilder
        Dim Ds As DataSet = Nothing
        Dim iUpdCnt As Integer

        Dim iRtn As Integer = -255
        Try
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE App_WR11_CHOBO ")
            ' Only KOKAI_KBN changes among the status columns, so an inactive row set here stays
            ' inactive.
            strSQL.AppendLine("SET KOKAI_KBN = 1, ")
            strSQL.AppendLine(" MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', ")
            strSQL.AppendLine(" INPMAN = '" & SqlQuote(PI_Inmpan) & "', ")
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")
            strSQL.AppendLine("WHERE CHOBO_ID = '" & SqlQuote(PI_ChoboId) & "' ")

            Select Case gcnnWReport.RunSql(strSQL.ToString, iUpdCnt)

                Case Com01Def.Com01Err.LockErr
                    '（エラー）端末もしくは自端末で処理中のため、更新処理ができません
                    PO_ErrMsg = "端末もしくは自端末で処理中のため、ユーザマスタの更新処理ができませんでした。全件登録を中止します。"
                    Exit Try

                Case Is <> 0
                    '（エラー）更新エラー
                    PO_ErrMsg = "ユーザマスタの更新に失敗しました。全件登録を中止します。"
                    Exit Try
                Case Else
                    ' As in the status update, zero affected rows counts as a failure and returns
                    ' -255.
                    If iUpdCnt = 0 Then
                        PO_ErrMsg = "ユーザマスタの更新データがありませんでした。全件登録を中止します。"
                        Exit Try
                    End If
                    iRtn = 0
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRtn
    End Function

    '******************************************************************************
    '　機能：WebReport電子帳簿Managerのデータ削除
    '
    '　引数：(INP)PI_ChoboId      --> CHOBO_ID
    '　　　：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function DeleteWRChobo(ByVal PI_ChoboId As String, ByRef PO_ErrMsg As String) As Integer
        ' Removes one index row by CHOBO_ID. It does not read an affected row count, so deleting
        ' an ID that is already gone still returns 0.
        Const FUNCTION_NAME As String = "DeleteWRChobo"

        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder
        Dim iUpdSts As Com01Def.Com01Err
        Dim Ds As DataSet = Nothing

        Dim iRtn As Integer = -255

        Try
            strSQL.Length = 0
            ' The stored file is not touched here; ChoboRecordCheck calls DeleteChoboFile
            ' separately after the rows are gone.
            strSQL.AppendLine("DELETE FROM App_WR11_CHOBO ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" CHOBO_ID = '" & SqlQuote(PI_ChoboId) & "' ")

            ' The result is kept as a Com01Err so it can be compared with LockErr and 0 below. Any
            ' other value, positive or negative, is reported as a failure.
            iUpdSts = gcnnWReport.RunSql(strSQL.ToString)
            Select Case iUpdSts

                Case Com01Def.Com01Err.LockErr
                    '（エラー）端末もしくは自端末で処理中のため、削除処理ができません
                    PO_ErrMsg = "帳簿ＩＤ(" & PI_ChoboId & "は他端末もしくは自端末で処理中のため、更新処理ができませんでした。全件登録を中止します。"
                    Exit Try

                Case 0
                    '（正常終了）
                    iRtn = 0

                Case Else
                    '（エラー）削除エラー
                    PO_ErrMsg = "帳簿Ｉｎｄｅｘの更新に失敗しました。全件登録を中止します。"
                    Exit Try
            End Select

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRtn

    End Function

    '******************************************************************************
    '　機能：WebReport電子帳簿IDを新規発行するためMAXのCHOBO_IDを取得する
    '
    '　引数：(INP)PI_TKbn         --> T_KBN
    '　　　：(OUT)PO_nextRenban   --> 次の帳簿ID連番
    '　　　：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function GetWRMaxChoboId(ByVal PI_TKbn As String, ByRef PO_nextRenban As Integer, ByRef PO_ErrMsg As String) As Integer
        ' Finds the next serial number for a new CHOBO_ID within one T_KBN and contract.
        ' WRUploadProcess builds IDs as KEIYAKU_ID, then T_KBN, then a nine-digit zero-padded
        ' number. Because of that fixed width, the text MAX also picks the highest number.
        Const FUNCTION_NAME = "GetMaxChoboId"
        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder
        Dim Ds As DataSet = Nothing

        Dim iRtn As Integer = -255
        Try

            strSQL.Length = 0
            strSQL.AppendLine("SELECT  ")
            ' Grouping by the two filtered columns gives exactly one row when any ID exists for
            ' this T_KBN, and none otherwise.
            strSQL.AppendLine(" WR11.KEIYAKU_ID, WR11.T_KBN, MAX(WR11.CHOBO_ID) As MAX_CHOBO_ID ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" App_WR11_CHOBO As WR11 ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" WR11.T_KBN = '" & SqlQuote(PI_TKbn) & "' AND ")
            strSQL.AppendLine(" WR11.KEIYAKU_ID = '" & m_WRKeiyakuInfo.KEIYAKU_ID & "' ")
            strSQL.AppendLine(" GROUP BY ")
            strSQL.AppendLine(" WR11.KEIYAKU_ID, WR11.T_KBN ")


            If Not Ds Is Nothing Then
                Ds.Dispose()
                Ds = Nothing
            End If
            Ds = New DataSet
            If gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_ErrMsg = "WebReport帳簿Ｉｎｄｅｘの読み込みに失敗しました。アップロードを中止します。"
                Exit Try
            End If
            If Ds.Tables(0).Rows.Count > 0 Then
                ' Substring(5, 9) takes the nine digits after a five-character prefix. Example: a
                ' MAX_CHOBO_ID of "K01tk000000042" gives "000000042", then 42, then a next number
                ' of 43. The parse relies on KEIYAKU_ID plus T_KBN being exactly five characters
                ' long.
                PO_nextRenban = CInt(Ds.Tables(0).Rows(0)("MAX_CHOBO_ID").ToString.Trim.Substring(5, 9)) + 1
            Else
                ' With no existing ID for this T_KBN, numbering starts at 1, so the first ID ends
                ' in 000000001.
                PO_nextRenban = 1
            End If

            iRtn = 0
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRtn

    End Function

    '******************************************************************************
    '　機能：WebReport電子帳簿Managerにデータをインサートする
    '
    '　引数：(INP)PI_UploadData   --> アップロードデータ
    '　　　：(INP)PI_ChoboId      --> 帳簿ID
    '  　　　：(INP)PI_KokaiKbn     --> 公開ステータス
    '　　　：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function InsertWRChoboM(ByVal PI_KokaiKbn As Integer, ByVal PI_UploadData As gtypWRUploadData, ByVal PI_ChoboId As String, ByVal PI_UserNm As String _
                                        , ByVal PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Inserts one index row for an uploaded document. UP_FILE_NM is the CHOBO_ID plus the
        ' lowercase extension of PI_FileNm, the same name UploadWRChobo gives the Azure file.
        ' DW_FILE_NM keeps the original name, which DownloadWRChobo offers as the save name.
        Const FUNCTION_NAME As String = "InsertChoboM"

        'ＳＱＬ文格納ストリングバッファクラスのインスタンス作成
        Dim strSQL As New StringBuilder
        Dim Ds As DataSet = Nothing

        Dim iRtn As Integer = -255

        Try
            'WebReport電子帳簿Managerにデータ追加
            strSQL.Length = 0
            strSQL.AppendLine("INSERT INTO App_WR11_CHOBO (")
            strSQL.AppendLine(" CHOBO_ID, ")
            strSQL.AppendLine(" KEIYAKU_ID, ")
            strSQL.AppendLine(" T_KBN, ")
            strSQL.AppendLine(" USER_NAME, ")
            strSQL.AppendLine(" PG_ID, ")
            strSQL.AppendLine(" UP_FILE_NM, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" DW_FILE_NM, ")
            strSQL.AppendLine(" PG_NM, ")
            strSQL.AppendLine(" DEN_NO, ")
            strSQL.AppendLine(" H_YMD, ")
            strSQL.AppendLine(" H_HMS, ")
            strSQL.AppendLine(" T_YMD, ")
            strSQL.AppendLine(" T_YYYY, ")
            strSQL.AppendLine(" T_KIN, ")
            strSQL.AppendLine(" T_CD, ")
            strSQL.AppendLine(" T_NM1, ")
            strSQL.AppendLine(" T_NM2, ")
            strSQL.AppendLine(" STATUS, ")
            strSQL.AppendLine(" KOKAI_KBN, ")
            strSQL.AppendLine(" DL_YMD, ")
            strSQL.AppendLine(" DL_HMS, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine(") VALUES (")
            ' The column list and the value list must stay in the same order; each value line is
            ' tagged with its column.
            strSQL.AppendLine("'" & SqlQuote(PI_ChoboId) & "', ") 'CHOBO_ID
            strSQL.AppendLine("'" & m_WRKeiyakuInfo.KEIYAKU_ID & "', ") 'KEIYAKU_ID
            strSQL.AppendLine("'" & SqlQuote(PI_UploadData.TKbn) & "', ")       'T_KBN
            strSQL.AppendLine("'" & SqlQuote(PI_UserNm) & "', ")       'USER_NAME
            strSQL.AppendLine("'" & SqlQuote(PI_UploadData.PgId) & "', ")     'PG_ID
            ' Example: the ID "K01tk000000043" and the file "Scan.PDF" give "K01tk000000043.pdf".
            strSQL.AppendLine("'" & SqlQuote(PI_ChoboId & System.IO.Path.GetExtension(PI_FileNm).ToLower) & "', ")     'UP_FILE_NM
            strSQL.AppendLine("'" & SqlQuote(PI_UploadData.DataNo) & "', ") 'DATA_NO
            ' The original file name is written as an N'' literal so non-ASCII names survive.
            strSQL.AppendLine("N'" & SqlQuote(PI_FileNm) & "', ") 'DW_FILE_NM
            strSQL.AppendLine("'" & SqlQuote(PI_UploadData.PgNm) & "', ") 'PG_NM
            strSQL.AppendLine("'" & SqlQuote(PI_UploadData.DenNo) & "', ") 'DEN_NO
            ' H_YMD and H_HMS use the local clock (Now). TRK_YMD and MNT_YMD below use the
            ' database server time from gcnnMain.GetSvrTime.
            strSQL.AppendLine("'" & Now.ToString("yyyyMMdd") & "', ") 'H_YMD
            strSQL.AppendLine("'" & Now.ToString("HH:mm:ss") & "', ") 'H_HMS
            strSQL.AppendLine("'" & SqlQuote(PI_UploadData.DenYmd) & "', ") 'T_YMD
            ' T_YYYY is the first four characters of DenYmd. A DenYmd shorter than four characters
            ' throws, and the insert is never sent.
            strSQL.AppendLine("'" & SqlQuote(PI_UploadData.DenYmd.Substring(0, 4)) & "', ") 'T_YYYY
            strSQL.AppendLine("'" & PI_UploadData.GokeiKin & "', ") 'T_KIN
            strSQL.AppendLine("'" & SqlQuote(PI_UploadData.TorihikiskCd) & "', ") 'T_CD

            ' The two customer names go through Com06_ForSql and are stored as Unicode literals.
            strSQL.AppendLine("N'" & Com06_ForSql(PI_UploadData.TorihikiskNm1, False) & "', ") 'T_NM1
            strSQL.AppendLine("N'" & Com06_ForSql(PI_UploadData.TorihikiskNm2, False) & "', ") 'T_NM2
            ' New rows start active (STATUS 1) with an empty download date and time. CNTER starts
            ' at 1, and each update method adds one.
            strSQL.AppendLine("'1', ") 'STATUS
            ' KOKAI_KBN comes from the caller. SubWRUpdateDencho passes 1, so uploads from that
            ' path are published at once.
            strSQL.AppendLine("'" & PI_KokaiKbn & "', ") 'KOKAI_KBN
            strSQL.AppendLine("'', ") 'DL_YMD
            strSQL.AppendLine("'', ") 'DL_HMS
            strSQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ") 'TRK_YMD
            strSQL.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ") 'MNT_YMD
            strSQL.AppendLine("'" & SqlQuote(PI_UploadData.Inpman) & "', ") 'INPMAN
            strSQL.AppendLine("1 ") 'CNTER
            strSQL.AppendLine(") ")

            If gcnnWReport.RunSql(strSQL.ToString) < 0 Then
                PO_ErrMsg = "WebReport電子帳簿Ｉｎｄｅｘの追加に失敗しました。登録を中止します。"
                Exit Try
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return iRtn
    End Function


    '******************************************************************************
    '　機能：WebReportDB書き込み
    '
    '　引数：(INP)PI_WRUploadData  --> 伝票アップロード用情報
    '   　　：(INP)PI_UploadFl      --> True:アップロードあり
    '　　　：(OUT)PO_WRMsgFl     --> メール送信有無 1:送信 2:アップロード中止 3:削除
    '******************************************************************************
    Public Sub SubWRUpdateDencho(ByVal PI_WRUploadData As gtypWRUploadData, ByVal PI_UploadFl As Boolean, ByRef PO_WRMsgFl As Integer)
        ' Runs one full WebReport update for a document inside a single transaction on
        ' gcnnWReport. Each step must return 0 for the next one to run. On any early Exit Sub, the
        ' Finally block still shows the message, rolls back and closes the connection. PO_WRMsgFl
        ' ends as 2 or 3 from ChoboRecordCheck, then 1 if an upload succeeds.
        Const FUNCTION_NAME As String = "SubWRUpdateDencho"

        Dim strErrmsg As String = ""
        Dim blnTraFlg As Boolean = False

        Try
            'WebReportデータベース接続
            If ConnectToWebReportDB(strErrmsg) <> 0 Then
                Exit Sub
            End If

            'トランザクション開始
            If gcnnWReport.BeginTrans() <> 0 Then
                ' A failed BeginTrans shows its own box and leaves strErrmsg empty. Finally then
                ' shows nothing more, and with blnTraFlg still False it does not roll back.
                MsgBox("トランザクションの開始に失敗しました。全件登録を中止します。")
                Exit Sub
            End If
            ' From here on, reaching Finally before Commit rolls back every index insert, update
            ' and delete made by the calls below.
            blnTraFlg = True

            'WebReportの運用設定Managerから契約者情報を取得する
            If GetWRKeiyakuInfo(strErrmsg) <> 0 Then
                Exit Sub
            End If

            'WebReport運用設定[全社共通]のストレージ情報を取得
            If GetWRAzureInfo(strErrmsg) <> 0 Then
                Exit Sub
            End If

            '電子帳簿の既存レコードチェック
            If ChoboRecordCheck(PI_WRUploadData.TKbn, "", PI_WRUploadData.PgId, PI_WRUploadData.DataNo, PI_WRUploadData.PgNm, PI_WRUploadData.Inpman, strErrmsg, PO_WRMsgFl) <> 0 Then
                Exit Sub
            End If

            ' Without PI_UploadFl, the run only retires or deletes earlier entries and commits
            ' that.
            If PI_UploadFl = True Then
                '電子帳簿のレコード登録
                If WRUploadProcess(PI_WRUploadData, 1, "", strErrmsg, PO_WRMsgFl) <> 0 Then
                    Exit Sub
                End If
            End If

            'コミット
            gcnnWReport.Commit()
            ' Clearing the flag right after Commit keeps Finally from rolling back a transaction
            ' that is already committed.
            blnTraFlg = False

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            'エラーメッセージ処理
            If strErrmsg <> "" Then
                ' Failures in the called functions leave their reason in strErrmsg, so this one
                ' warning box reports them.
                MessageBox.Show(strErrmsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            'ロールバック
            If blnTraFlg = True Then
                ' Azure file deletes and uploads done by the called methods are outside this
                ' transaction, so a rollback leaves storage as it is.
                gcnnWReport.RollBack()
                blnTraFlg = False
            End If

            Try
                ' Close and Dispose are tried separately, so a failure in one does not skip the
                ' other.
                gcnnWReport.Close()
            Catch ex As Exception
            End Try

            Try
                gcnnWReport.Dispose()
            Catch ex As Exception
            End Try

        End Try

    End Sub

    '******************************************************************************
    '　機能：　帳簿データ存在チェック
    '
    '　引数：(INP)PI_TKbn         --> T_KBN
    '    　：(INP)PI_UserNm       --> FK得意先マスタに登録のWebReportユーザー名
    '    　：(INP)PI_PgId         --> PG_ID
    '  　　　：(INP)PI_DataNo       --> DATA_NO
    '  　　　：(INP)PI_PgNm         --> PG_NM
    '    　：(INP)PI_Inpman         --> INPMAN
    '　　　：(OUT)PO_ErrMsg --> エラーメッセージ
    '           PO_WRMsgFl     --> メール送信有無 1:送信あり　2:アップロード中止　3:削除のみ
    '
    '　戻値：15 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function ChoboRecordCheck(ByVal PI_TKbn As String, ByVal PI_UserNm As String, ByVal PI_PgId As String _
                                        , ByVal PI_DataNo As String, ByVal PI_PgNm As String _
                                        , ByVal PI_Inpman As String, ByRef PO_Errmsg As String _
                                        , Optional ByRef PO_WRMsgFl As Integer = 0) As Integer
        ' Clears the way for a new upload of a document key. With no existing rows (flag 9) it
        ' does nothing. If any existing row is published (flag 1), every matching row is set
        ' inactive and PO_WRMsgFl becomes 2. If all are unpublished (flag 0), the rows are
        ' deleted, their files are removed from storage, and PO_WRMsgFl becomes 3.
        Const FUNCTION_NAME As String = "ChoboRecordCheck"

        Dim iKokaiAriFl As Integer

        Dim iRtn As Integer = -255

        Try
            'まず、帳簿Indexレコードの存在状況をチェックする。
            If GetWRChoboExistCheck(PI_TKbn, PI_UserNm, PI_PgId _
                                        , PI_DataNo, PI_PgNm _
                                        , iKokaiAriFl, PO_Errmsg) <> 0 Then
                Exit Try

            End If
            ' Flag 9 means no index rows exist, so nothing is changed and PO_WRMsgFl keeps its
            ' incoming value.
            If iKokaiAriFl = 9 Then
                'Case 帳簿Managerのレコードが存在しない場合

            Else
                '帳簿のレコードは存在するのか
                '①マスタIndex 有り／無し   ---＞すべて無しか判定
                '②有効／無効  ---＞ステータス判定　　有効「１」　無効「０」
                '→①、②を元にレコードがあった場合それを一旦無効にする（全てに処理をかけるので、無のものが無効になっても問題がない）
                Dim ds_chobo As DataSet = New DataSet

                ' Passing "" for status and CHOBO_ID makes GetWRChoboInfo return every row of the
                ' key, including ones already inactive. Those rows get STATUS 0 again, and their
                ' CNTER is incremented once more.
                If GetWRChoboInfo(PI_TKbn, PI_UserNm, PI_PgId, PI_DataNo, PI_PgNm, ds_chobo, PO_Errmsg, "", "") <> 0 Then
                    'エラー：該当レコードが無い時
                    Exit Try
                Else
                    'マスタにレコードがあった場合
                    If iKokaiAriFl = 1 Then
                        'Case 公開レコードが１つでもある場合
                        For i As Integer = 0 To ds_chobo.Tables(0).Rows.Count - 1
                            '更新
                            If UpdateWRChobo_StatusMukou(ds_chobo.Tables(0).Rows(i)("CHOBO_ID").ToString, PI_Inpman, PO_Errmsg) <> 0 Then
                                ' The first failing update stops the loop. Earlier rows stay
                                ' updated until SubWRUpdateDencho rolls back.
                                Exit Try
                            End If
                        Next
                        ' Published rows are kept, only marked inactive; 2 tells the caller this
                        ' case occurred.
                        PO_WRMsgFl = 2
                    ElseIf iKokaiAriFl = 0 Then
                        'Case 全てが非公開の場合はデータ削除を行う
                        For i As Integer = 0 To ds_chobo.Tables(0).Rows.Count - 1
                            'データ削除
                            If DeleteWRChobo(ds_chobo.Tables(0).Rows(i)("CHOBO_ID").ToString, PO_Errmsg) <> 0 Then
                                ' The first failing delete stops the loop. Rows already deleted
                                ' come back only through the caller's rollback.
                                Exit Try
                            End If
                        Next
                        'アップロードデータ削除
                        If DeleteChoboFile(PI_TKbn, PI_UserNm, PI_PgId, ds_chobo, PO_Errmsg) <> 0 Then
                            ' Files are removed only after every index row is deleted. Their names
                            ' come from the UP_FILE_NM column of the rows read before deletion.
                            Exit Try
                        End If
                        PO_WRMsgFl = 3
                    End If
                End If
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_Errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return iRtn

    End Function


    '******************************************************************************
    '　機能：　Azureストレージのファイルを削除する
    '　戻値：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function DeleteChoboFile(ByVal PI_TKbn As String, ByVal PI_UserNm As String, ByVal PI_PgId As String, ds_Chobo As DataSet _
                             , ByRef PO_Errmsg As String) As Integer
        ' Deletes the stored files for the given index rows from the contract's Azure file share.
        ' The path is the share KEIYAKU_ID, then the folder PI_TKbn, then the user name for "tk"
        ' or the program ID for "in". With zero rows, nothing is touched and 0 is returned.
        Const FUNCTION_NAME As String = "DeleteChoboFile"
        Dim iRtn As Integer = -255
        Try
            'Azure側ファイルの削除
            Dim strConnectionString As String = "DefaultEndpointsProtocol=https;AccountName=" & m_WRAzureInfo.ST_USER.ToString _
                                                & ";AccountKey=" & m_WRAzureInfo.ST_KEY.ToString _
                                                & ";EndpointSuffix=core.windows.net"
            ' The account name and key come from m_WRAzureInfo, so GetWRAzureInfo must have run.
            ' The share is named by m_WRKeiyakuInfo.KEIYAKU_ID.
            Dim strFileClient As CloudFileClient = CloudStorageAccount.Parse(strConnectionString).CreateCloudFileClient
            Dim strShare As CloudFileShare = strFileClient.GetShareReference(m_WRKeiyakuInfo.KEIYAKU_ID)
            Dim strRootDirectory As CloudFileDirectory = strShare.GetRootDirectoryReference
            Dim strTKbnDirectory As CloudFileDirectory = strRootDirectory.GetDirectoryReference(PI_TKbn)
            Dim strUserDirectory As CloudFileDirectory = Nothing
            ' For any other T_KBN the folder stays Nothing, so the first GetFileReference call
            ' throws and the method returns -255.
            If PI_TKbn = "tk" Then
                strUserDirectory = strTKbnDirectory.GetDirectoryReference(PI_UserNm)
            ElseIf PI_TKbn = "in" Then
                strUserDirectory = strTKbnDirectory.GetDirectoryReference(PI_PgId)
            End If

            'ファイル名は　ID＋拡張子
            For i As Integer = 0 To ds_Chobo.Tables(0).Rows.Count - 1
                Dim azureFile As CloudFile = strUserDirectory.GetFileReference(ds_Chobo.Tables(0).Rows(i)("UP_FILE_NM").ToString)
                ' Exists is checked first, so a file that is already missing does not fail the
                ' whole delete.
                If azureFile.Exists Then
                    azureFile.Delete()
                End If
            Next

            '全て処理終了
            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_Errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Return iRtn
    End Function

    '******************************************************************************
    '　機能：WebReportデータベース書き込み
    '
    '　引数：(INP)PI_WRUploadData --> WebReportアップロード用データ
    '　　　：(INP)PI_KokaiKbn     --> WebReportアップロード対象公開区分
    '  　　　：(INP)PI_UserNm       --> ユーザー名
    '　　　：(OUT)PO_ErrMsg       --> エラーメッセージ
    '           PO_WRMsgFl          --> メール送信有無 1:送信あり　2:アップロード中止　3:削除のみ
    '
    '　戻値：15 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function WRUploadProcess(ByVal PI_UploadData As gtypWRUploadData, ByVal PI_KokaiKbn As Integer, ByVal PI_UserNm As String _
                                    , ByRef PO_Errmsg As String _
                                    , Optional ByRef PO_WRMsgFl As Integer = 0) As Integer
        ' Adds a new version of a document in four steps: allocate the next CHOBO_ID, insert its
        ' index row, point earlier rows of the same key at it through OYA_CHOBO_ID, then upload
        ' the file. The file is uploaded last, so no file reaches storage if a database step
        ' fails.
        Const FUNCTION_NAME As String = "WRUploadProcess"

        Dim iRtn As Integer = -255

        Try
            Dim strChoboid As String = ""
            Dim iNextRenban As Integer = 0
            ' Example: contract "K01", T_KBN "tk" and a next number of 43 give the CHOBO_ID
            ' "K01tk000000043". The nine-digit padding keeps IDs in numeric order when compared as
            ' text.
            If GetWRMaxChoboId(PI_UploadData.TKbn, iNextRenban, PO_Errmsg) <> 0 Then
                'エラー：該当レコードが無い時
                Exit Try
            End If
            '帳簿ＩＤの作成
            strChoboid = m_WRKeiyakuInfo.KEIYAKU_ID & PI_UploadData.TKbn & iNextRenban.ToString("000000000")

            '帳簿Managerにデータ追加
            Dim strPath As String = ""
            ' Only the file name part goes to the index as DW_FILE_NM. The full path is still
            ' passed to UploadWRChobo for reading the file.
            strPath = Path.GetFileName(PI_UploadData.FilePath)

            'Managerデータ追加
            If InsertWRChoboM(PI_KokaiKbn, PI_UploadData, strChoboid, PI_UserNm, strPath, PO_Errmsg) <> 0 Then
                Exit Try
            End If

            'トランのOYA_CHOBO_IDを現在のCHOBO_IDに紐づけ
            If UpdateWRChobo_OyaId(PI_UploadData.TKbn, PI_UserNm, PI_UploadData.PgId, PI_UploadData.DataNo, PI_UploadData.PgNm, strChoboid, PO_Errmsg) <> 0 Then
                Exit Try
            End If
            'ストレージにアップロード
            If UploadWRChobo(PI_UploadData.TKbn, PI_UserNm, PI_UploadData.PgId _
                             , strChoboid, PI_UploadData.FilePath _
                             , PO_Errmsg) <> 0 Then
                Exit Try
            End If

            ' Set only after all the steps succeed; 1 overrides any 2 or 3 left by
            ' ChoboRecordCheck.
            PO_WRMsgFl = 1
            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_Errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return iRtn

    End Function

    '******************************************************************************
    '　機能：WebReport電子帳簿データのストレージへのアップデート
    '
    '　引数：(INP)PI_TKbn         --> T_KBN
    '　　　：(INP)PI_UserNm       --> FK得意先マスタに登録のWebReportユーザー名
    '　　　：(INP)PI_PgId         --> PG_ID
    '　　　：(INP)PI_ChoboId      --> CHOBO_ID
    '　　　：(INP)PI_FilePath     --> アップロードファイルパス
    '　　　：(OUT)PO_ErrMsg --> エラーメッセージ
    '
    '　戻値：15 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function UploadWRChobo(ByVal PI_TKbn As String, ByVal PI_UserNm As String, ByVal PI_PgId As String, ByVal PI_ChoboId As String _
                                    , ByVal PI_FilePath As String, ByRef PO_Errmsg As String) As Integer
        ' Uploads a local file to the contract's Azure file share, creating the share and folders
        ' as needed. The file is stored as CHOBO_ID plus its lowercase extension. If the share
        ' still does not exist after the create attempt, nothing is uploaded and the method
        ' returns 0.
        Const FUNCTION_NAME As String = "UploadWRChobo"

        Dim iRtn As Integer = -255

        Try
            'Azure側FileShareの確認、ファイルShareのアップロード可能MBの更新
            Dim strConnectionString As String = "DefaultEndpointsProtocol=https;AccountName=" & m_WRAzureInfo.ST_USER.ToString _
                                                & ";AccountKey=" & m_WRAzureInfo.ST_KEY.ToString _
                                                & ";EndpointSuffix=core.windows.net"
            ' The connection string uses HTTPS and the account name and key loaded by
            ' GetWRAzureInfo.
            Dim strFileClient As CloudFileClient = CloudStorageAccount.Parse(strConnectionString).CreateCloudFileClient
            Dim strFileShare As CloudFileShare = strFileClient.GetShareReference(m_WRKeiyakuInfo.KEIYAKU_ID)
            '存在しない可能性もあるのでその時は作成
            If Not strFileShare.Exists Then
                'CreateIfNotExistは失敗することがある（作成おわる前にExistsされるため）
                strFileShare.CreateIfNotExists()
                ' Quota is set only on a share created here, from the contract's KEIYAKU_SIZE; an
                ' existing share keeps its quota. CInt throws on an empty or non-numeric size,
                ' which gives -255.
                If strFileShare.Exists Then
                    '取得サイズの更新（ストレージ契約時のサイズを設定）
                    strFileShare.Properties.Quota = CInt(m_WRKeiyakuInfo.KEIYAKU_SIZE)
                    'プロパティの更新
                    strFileShare.SetProperties()
                    '更新
                    strFileShare.FetchAttributes()
                End If
            End If
            'Azure側へのアップデート
            If strFileShare.Exists() Then
                'ルートディレクト
                Dim strRootDirectory As CloudFileDirectory = strFileShare.GetRootDirectoryReference

                'T_KBN接続固定directory作成
                Dim strTKbnDirectory As CloudFileDirectory = strRootDirectory.GetDirectoryReference(PI_TKbn)
                ' CreateIfNotExists at each level means a repeat upload under the same folders
                ' reuses them.
                strTKbnDirectory.CreateIfNotExists()
                'ユーザー名（特別区用）
                Dim strUserDirectory As CloudFileDirectory = Nothing
                ' "tk" folders are made per user name and "in" folders per program ID. Any other
                ' T_KBN leaves the folder Nothing, so the next call throws and the method returns
                ' -255.
                If PI_TKbn = "tk" Then
                    strUserDirectory = strTKbnDirectory.GetDirectoryReference(PI_UserNm)
                    'PGID（入力PG用）
                ElseIf PI_TKbn = "in" Then
                    strUserDirectory = strTKbnDirectory.GetDirectoryReference(PI_PgId)
                End If
                strUserDirectory.CreateIfNotExists()
                'アップするファイルをバイナリで読み込む
                Dim fileAzure As CloudFile = strUserDirectory.GetFileReference(PI_ChoboId & System.IO.Path.GetExtension(PI_FilePath.Trim).ToLower)
                ' Using disposes the stream even if UploadFromStream throws. A missing local file
                ' makes OpenRead throw, which gives -255.
                Using uploadStream As FileStream = System.IO.File.OpenRead(PI_FilePath)
                    fileAzure.UploadFromStream(uploadStream)
                    uploadStream.Close()
                End Using
            End If

            '全て処理終了
            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_Errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return iRtn

    End Function


    '******************************************************************************
    '　機能：WebReportデータ取得・ダウンロード処理
    '　　　：ds_Choboでレコード数2以上になるケースは存在しないはず
    '
    '　引数：(INP)PI_TKbn         --> T_KBN
    '    　：(INP)PI_UserNm       --> FK得意先マスタに登録のWebReportユーザー名
    '    　：(INP)PI_PgId         --> PG_ID
    '    　：(INP)ds_Chobo        --> 帳票レコード
    '    　：(INP)PO_SaveDirNm　  --> ダウンロード保管先パス
    '　　　：(OUT)PO_ErrMsg       --> エラーメッセージ
    '
    '　戻値：15 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function DownloadWRChobo(ByVal PI_TKbn As String, ByVal PI_UserNm As String, ByVal PI_PgId As String _
                                        , ds_Chobo As DataSet, ByRef PO_SaveDirNm As String, ByRef PO_Errmsg As String) As Integer
        ' Lets the user save one stored file locally. Only the first row of ds_Chobo is used: its
        ' UP_FILE_NM locates the Azure file, and its DW_FILE_NM is offered as the save name. If
        ' the share, T_KBN folder or user folder is missing, or the dialog is cancelled, nothing
        ' is downloaded and 0 is still returned.
        Const FUNCTION_NAME As String = "DownloadWRChobo"

        Dim iRtn As Integer = -255

        Try
            Dim AzureFilePath As String
            ' Rows(0) throws on an empty ds_Chobo, so an empty result from GetWRChoboInfo ends
            ' here with -255.
            AzureFilePath = "https://" & m_WRAzureInfo.ST_USER & ".file.core.windows.net/" _
                                            & gunyWR_KEIYAKU_ID & "/" & PI_TKbn & "/" _
                                            & PI_PgId & "/" & CType(ds_Chobo.Tables(0).Rows(0)("UP_FILE_NM"), String).Trim

            ' The account name and key come from m_WRAzureInfo, so GetWRAzureInfo must have run
            ' before this.
            Dim strConnectionString As String = "DefaultEndpointsProtocol=https;AccountName=" & m_WRAzureInfo.ST_USER & ";AccountKey=" & m_WRAzureInfo.ST_KEY _
            & ";EndpointSuffix=core.windows.net"
            Dim strFileClient As CloudFileClient = CloudStorageAccount.Parse(strConnectionString).CreateCloudFileClient
            ' The share name is taken from gunyWR_KEIYAKU_ID, the same ID that GetWRKeiyakuInfo
            ' loads into m_WRKeiyakuInfo.
            Dim strFileShare As CloudFileShare = strFileClient.GetShareReference(gunyWR_KEIYAKU_ID)
            If strFileShare.Exists() Then
                Dim strRootDirectory As CloudFileDirectory = strFileShare.GetRootDirectoryReference

                'T_KBN
                Dim strTKbnDirectory As CloudFileDirectory = strRootDirectory.GetDirectoryReference(PI_TKbn)
                If strTKbnDirectory.Exists() Then
                    'ユーザー名
                    Dim strUserDirectory As CloudFileDirectory = Nothing
                    ' This uses the same folder rule as UploadWRChobo. Any other T_KBN leaves the
                    ' folder Nothing, so the Exists call below throws and the method returns -255.
                    If PI_TKbn = "tk" Then
                        strUserDirectory = strTKbnDirectory.GetDirectoryReference(PI_UserNm)
                        'PG
                    ElseIf PI_TKbn = "in" Then
                        strUserDirectory = strTKbnDirectory.GetDirectoryReference(PI_PgId)
                    End If
                    If strUserDirectory.Exists() Then

                        '個別ファイル取得
                        Dim strCloudFile As CloudFile = strUserDirectory.GetFileReference(CType(ds_Chobo.Tables(0).Rows(0)("UP_FILE_NM"), String).Trim)

                        'ダウンロードダイヤログの立ち上げ
                        Dim sfDiago As New SaveFileDialog
                        ' The saved copy gets the original name recorded at upload, not the
                        ' CHOBO_ID-based storage name.
                        sfDiago.FileName = CType(ds_Chobo.Tables(0).Rows(0)("DW_FILE_NM"), String).Trim

                        '初期表示フォルダの指定
                        sfDiago.InitialDirectory = PO_SaveDirNm & "\"

                        'ファイルダイヤログの表示（ファイルタイプに応じて）
                        Dim strExtension As String = Path.GetExtension(CType(ds_Chobo.Tables(0).Rows(0)("UP_FILE_NM"), String).Trim).ToLower()
                        ' The filter follows the stored file's extension. Both ".jpg" and ".jpeg"
                        ' get the *.jpeg filter, and any other extension leaves the filter unset.
                        Select Case strExtension
                            Case ".pdf"
                                sfDiago.Filter = "pdfファイル(*.pdf)|*.pdf"
                            Case ".jpeg", ".jpg"
                                sfDiago.Filter = "jpegファイル(*.jpeg)|*.jpeg"
                            Case ".bmp"
                                sfDiago.Filter = "bmpファイル(*.bmp)|*.bmp"
                            Case ".png"
                                sfDiago.Filter = "pngファイル(*.png)|*.png"
                        End Select
                        If sfDiago.ShowDialog() = DialogResult.OK Then
                            'ファイルのダウンロード
                            strCloudFile.DownloadToFile(sfDiago.FileName, FileMode.Create)
                            ' PO_SaveDirNm is updated to the folder the user chose, so the next
                            ' call opens the dialog there.
                            PO_SaveDirNm = Path.GetDirectoryName(sfDiago.FileName)
                        End If
                    End If
                End If
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_Errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return iRtn

    End Function

    '******************************************************************************
    '　機能：得意先マスタより得意先コードのWebReportユーザー名を取得
    '
    '　引数：(INP)PI_UserCode     --> 得意先コード
    '　　　：(OUT)PO_WRUserNm     --> WebReportユーザー名
    '　　　：(OUT)PO_ErrMsg       --> エラーメッセージ
    '
    '　戻値：15 --> 該当データなし
    '　　　：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function GetWRNmFromFKToksk(ByVal PI_TokskCd As String, ByRef PO_WRUserNm As String, ByRef PO_Errmsg As String) As Integer
        ' Looks up a customer's WebReport user name in M32_TOKSK on the main connection gcnnMain
        ' for the current company. It returns 0 with PO_WRUserNm set, or 15 when ExecuteAdapter
        ' returns Com01Err.Inv. It returns -255 with a message on a read failure, and -255 with no
        ' message when WR_USER_NAME is "" or "9".
        Const FUNCTION_NAME As String = "GetWRNmFromFKToksk"

        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder

        Dim iUpdStatus As Com01Def.Com01Err
        Dim Ds As DataSet = Nothing

        Dim iRtn As Integer = -255

        Try

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" TK.TOKSK_NM1, ")
            strSQL.AppendLine(" TK.TOKSK_NM2, ")
            strSQL.AppendLine(" TK.WR_USER_NAME ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" M32_TOKSK AS TK ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" TK.TOKSK_CD = '" & SqlQuote(PI_TokskCd) & "' AND ")
            strSQL.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            Ds = New DataSet
            ' The raw status is kept so that the Inv value can be told apart from other
            ' non-negative results below.
            iUpdStatus = gcnnMain.ExecuteAdapter(strSQL.ToString, Ds, "")
            Select Case iUpdStatus

                Case Is < 0
                    '（エラー）
                    PO_Errmsg = "得意先マスタの読み込みに失敗しました。"
                    Exit Try

                Case Else
                    ' Inv is treated as the no-data result. Any other non-negative status goes on
                    ' to read row 0.
                    If iUpdStatus = Com01Def.Com01Err.Inv Then
                        'データなし
                        iRtn = 15
                        Ds.Dispose()
                        Ds = Nothing
                        Exit Try
                    End If

                    ' Example: "9" leaves PO_WRUserNm unchanged and returns -255, while "abc" sets
                    ' PO_WRUserNm to "abc" and returns 0. A null column makes CType throw, and the
                    ' Catch turns that into -255.
                    If CType(Ds.Tables(0).Rows(0)("WR_USER_NAME"), String) = "" OrElse CType(Ds.Tables(0).Rows(0)("WR_USER_NAME"), String) = "9" Then
                        Exit Try
                    Else
                        PO_WRUserNm = CType(Ds.Tables(0).Rows(0)("WR_USER_NAME"), String)
                    End If

                    ''全て処理終了
                    iRtn = 0
            End Select
        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_Errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Return iRtn

    End Function


    '******************************************************************************
    '　機能：WebReportManagerよりアップロード対象のWebReportユーザーかを判定する
    '
    '　引数：(INP)PI_UserName     --> WebReportユーザー名
    '　　　：(OUT)PO_Errmsg       --> エラーメッセージ
    '
    '　戻値：15 --> 対象ユーザーなし
    '　　　：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function GetWRUser(ByVal PI_WRUserNm As String, ByRef PO_Errmsg As String) As Integer
        ' Checks that PI_WRUserNm exists as a user with TOKSK_SIYO_KBN '1' under the current
        ' contract. It returns 0 when found, 15 when no row matches, and -255 on a read error. The
        ' read-error message says the record is skipped and processing continues.
        Const FUNCTION_NAME As String = "GetWRUser"

        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder
        Dim Ds As DataSet = Nothing

        Dim iRtn As Integer = -255

        Try

            'ApplicationWRUsers
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" AP.Id, AP.UserName ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" ApplicationWRUsers AS AP ")
            strSQL.AppendLine("WHERE ")
            ' TOKSK_SIYO_KBN '1' is what InsertWRTokskUser writes, so users added there pass this
            ' filter.
            strSQL.AppendLine(" AP.TOKSK_SIYO_KBN = '1' AND ")
            strSQL.AppendLine(" AP.UserName = '" & SqlQuote(PI_WRUserNm) & "' AND ")
            strSQL.AppendLine(" AP.KEIYAKU_ID = '" & gunyWR_KEIYAKU_ID & "' ")


            Ds = New DataSet
            If gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "") < 0 Then
                PO_Errmsg = "WebReportユーザマスタ（契約者）の読み込みに失敗しました。登録スキップして処理を継続します。"
                Exit Try
            End If
            If Ds.Tables(0).Rows.Count <= 0 Then
                ' No matching user returns 15 without a message, so callers can tell it apart from
                ' a read error.
                iRtn = 15
                Ds.Dispose()
                Ds = Nothing
                Exit Try
            End If

            iRtn = 0


        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_Errmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        Return iRtn

    End Function

    '******************************************************************************
    '　機能：WebReportConsole電子帳簿Indexのデータ更新（OYA_CHOBO_ID）
    '
    '　引数：(INP)PI_OyaChoboId  --> OYA_CHOBO_ID
    '　　　：(OUT)PO_ErrMsg    --> エラーメッセージ
    '
    '　戻値：0 --> 正常終了
    '　　　：- --> 例外発生
    '******************************************************************************
    Public Function UpdateWRChobo_OyaId(ByVal PI_TKbu As String, ByVal PI_UserName As String, ByVal PI_PgId As String, _
                                    ByVal PI_DataNo As String, ByVal PI_PgNm As String, _
                                    ByVal PI_OyaChoboId As String, ByRef PO_ErrMsg As String) As Integer
        ' Points every other index row of the same document key at PI_OyaChoboId by setting
        ' OYA_CHOBO_ID, using one UPDATE per row that also adds one to CNTER. Example: with
        ' existing rows ending 041 and 042 and a new ID ending 043, both earlier rows get the 043
        ' ID. The key matches GetWRChoboExistCheck, with USER_NAME added only when given.
        Const FUNCTION_NAME As String = "UpdateWRChobo_OyaId"

        'ＳＱＬ文格納変数
        Dim strSQL As New StringBuilder
        Dim Ds As DataSet = Nothing
        Dim iUpdStatus As Com01Def.Com01Err
        Dim iUpdCount As Integer
        Dim iRtn As Integer = -255

        Try
            '対象レコード取得（"一致するアイテム"で無理やり取得する）
            strSQL.Length = 0
            ' Only CHOBO_ID is selected; each returned ID drives one UPDATE in the loop below.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine(" WR11.CHOBO_ID ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" App_WR11_CHOBO As WR11 ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" WR11.T_KBN = '" & SqlQuote(PI_TKbu) & "' AND ")
            If Not PI_UserName.Trim = "" Then
                strSQL.AppendLine(" WR11.USER_NAME = '" & SqlQuote(PI_UserName) & "' AND ")
            End If
            strSQL.AppendLine(" WR11.PG_ID = '" & SqlQuote(PI_PgId) & "' AND ")
            strSQL.AppendLine(" WR11.DATA_NO = '" & SqlQuote(PI_DataNo) & "' AND ")
            strSQL.AppendLine(" WR11.PG_NM = '" & SqlQuote(PI_PgNm) & "' AND ")
            strSQL.AppendLine(" WR11.KEIYAKU_ID = '" & m_WRKeiyakuInfo.KEIYAKU_ID & "' AND ")
            ' Excluding the new ID keeps the row just inserted by InsertWRChoboM from pointing at
            ' itself.
            strSQL.AppendLine(" WR11.CHOBO_ID <> '" & SqlQuote(PI_OyaChoboId) & "'  ")

            If Not Ds Is Nothing Then
                Ds.Dispose()
                Ds = Nothing
            End If
            Ds = New DataSet
            iUpdStatus = gcnnWReport.ExecuteAdapter(strSQL.ToString, Ds, "")
            If iUpdStatus < 0 Then
                PO_ErrMsg = "WebReport帳簿Ｉｎｄｅｘの読み込みに失敗しました。処理を中止します。"
                Exit Try
            End If
            ' Having no earlier rows is the normal first-upload case and returns 0 without any
            ' updates.
            If Ds.Tables(0).Rows.Count <> 0 Then
                If Ds.Tables(0).Rows.Count <= 0 Then
                    PO_ErrMsg = "WebReport帳簿Ｉｎｄｅｘの読み込みに失敗しました。処理を中止します。"
                    Exit Try
                End If
                For iIndex As Integer = 0 To Ds.Tables(0).Rows.Count - 1
                    'CHOBO_IDのOYA_CHOBO_IDの更新
                    strSQL.Length = 0
                    strSQL.AppendLine("UPDATE App_WR11_CHOBO ")
                    strSQL.AppendLine("SET OYA_CHOBO_ID = '" & SqlQuote(PI_OyaChoboId) & "', ")
                    strSQL.AppendLine(" CNTER = (CNTER + 1) ")
                    ' Each update matches on CHOBO_ID alone, taken from the rows the select just
                    ' returned.
                    strSQL.AppendLine("WHERE CHOBO_ID = '" & SqlQuote(Ds.Tables(0).Rows(iIndex).Item("CHOBO_ID").ToString.Trim) & "' ")

                    iUpdStatus = gcnnWReport.RunSql(strSQL.ToString, iUpdCount)
                    Select Case iUpdStatus

                        Case Com01Def.Com01Err.LockErr
                            '（エラー）
                            PO_ErrMsg = "端末もしくは自端末で処理中のため、WebReport帳簿Ｉｎｄｅｘの更新処理ができませんでした。全件登録を中止します。"
                            Exit Try

                        Case Is <> 0
                            '（エラー）
                            PO_ErrMsg = "WebReport帳簿Ｉｎｄｅｘの更新に失敗しました。全件登録を中止します。"
                            Exit Try

                        Case Else
                            ' A row that disappears between the select and its update counts as a
                            ' failure and stops the loop.
                            If iUpdCount = 0 Then
                                PO_ErrMsg = "WebReport帳簿Ｉｎｄｅｘの更新データがありませんでした。全件登録を中止します。"
                                Exit Try
                            End If
                    End Select
                Next
            End If

            iRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                If Not Ds Is Nothing Then
                    Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return iRtn
    End Function

    '******************************************************************************
    '　機能：SQL文字列リテラル用に単一引用符をエスケープする
    '******************************************************************************
    Private Function SqlQuote(ByVal PI_Value As String) As String
        ' Nothing becomes "", so a missing value turns into an empty SQL literal instead of
        ' throwing.
        If PI_Value Is Nothing Then
            Return ""
        End If
        ' Doubling each single quote keeps the value inside one SQL string literal; "it's" becomes
        ' "it''s". The surrounding quotes are written by the callers, not here.
        Return PI_Value.Replace("'", "''")
    End Function

    '******************************************************************************
    '　情報の初期化
    '******************************************************************************


    'Amazon_webレポート
    Public m_PgTableInfo As gtypPgTableInfo
    ''' <summary>
    ''' Filled by GetWRKeiyakuInfo and read by most WebReport methods for KEIYAKU_ID and the
    ''' contract columns. It keeps whatever the last load left in it.
    ''' </summary>
    Public m_WRKeiyakuInfo As gtypWRKeiyakuInfo
    ''' <summary>
    ''' Filled by GetWRAzureInfo; its ST_USER and ST_KEY become the storage account name and key in
    ''' every Azure connection string here.
    ''' </summary>
    Public m_WRAzureInfo As gtypWRAzureInfo
    ''' <summary>
    ''' Filled by GetWRMailInfo; InsertWRTokskUser takes HASH_PASS from it.
    ''' </summary>
    Public m_WRMailInfo As gtypWRMailInfo

    ''' <summary>
    ''' Holds the program ID and name found by GetC12Program in m_PgTableInfo. Both fields are blank
    ''' when no row matched.
    ''' </summary>
    Structure gtypPgTableInfo
        Dim PG_ID As String ''プログラムID
        Dim PG_NM As String ''プログラム名
        Public Sub initiralize()
            PG_ID = ""
            PG_NM = ""
        End Sub
    End Structure

    'WebReport運用設定Manager[契約者]
    Structure gtypWRKeiyakuInfo
        ''' <summary>
        ''' Mirrors the contract columns that GetWRKeiyakuInfo reads and InsertWRTokskUser copies
        ''' into each new user row. Initialize resets the text fields to "", except KEIYAKU_KBN,
        ''' which becomes "0", and sets the usage kind to genmWRRiyoKbn.All.
        ''' </summary>
        Dim KEIYAKU_ID As String            ' 契約者ID
        Dim KEIYAKU_NM As String            ' 契約者名（会社名)
        ''' <summary>
        ''' Held as text, but UploadWRChobo converts it with CInt for a new share's quota, so it
        ''' must hold a whole number when a share is created.
        ''' </summary>
        Dim KEIYAKU_SIZE As String          ' 契約サイズ
        Dim KEIYAKU_SIYO_KBN As genmWRRiyoKbn       ' 利用区分
        Dim KEIYAKU_KBN As String          ' 契約者区分
        Dim KEIYAKU_KF_UserName As String     ' 契約者用　FK側のユーザー名
        Dim KEIYAKU_KF_TOKSK_CD As String      ' 契約者用　□特別区データ　得意先コード
        Dim TK_YMD_S As String                 ' 契約者用　□特別区データ　データ提供開始日
        Dim TK_YMD_1 As String               ' 契約者用　□特別区データ　データ提供終了日
        Dim TK_YMD_2 As String               ' 契約者用　□特別区データ　手動終了設定
        Dim KY_YMD_S As String                 ' 契約者用　□共通データ　データ提供開始日
        Dim KY_YMD_1 As String               ' 契約者用　□共通データ　データ提供終了日
        Dim KY_YMD_2 As String               ' 契約者用　□共通データ　手動終了設定
        Public Sub Initialize()
            KEIYAKU_ID = ""
            KEIYAKU_NM = ""
            KEIYAKU_SIZE = ""
            KEIYAKU_SIYO_KBN = genmWRRiyoKbn.All
            KEIYAKU_KBN = "0"
            KEIYAKU_KF_UserName = ""
            KEIYAKU_KF_TOKSK_CD = ""
            TK_YMD_S = ""
            TK_YMD_1 = ""
            TK_YMD_2 = ""
            KY_YMD_S = ""
            KY_YMD_1 = ""
            KY_YMD_2 = ""
        End Sub
    End Structure


    '運用設定Manager[全社共通] （Azureストレージ情報）
    Structure gtypWRAzureInfo
        ''' <summary>
        ''' After a successful GetWRAzureInfo this is "1", since the query filters on that value.
        ''' </summary>
        Dim UNYO_ID As String
        Dim ST_USER As String
        Dim ST_KEY As String
        Public Sub Initialize()
            UNYO_ID = ""
            ST_USER = ""
            ST_KEY = ""
        End Sub
    End Structure

    '運用設定Manager[契約者用] （メール情報）
    Structure gtypWRMailInfo
        Dim MAIL As String
        Dim MAIL_ACCOUNT As String
        Dim MAIL_PASS As String
        Dim SMTP_SERVER As String
        ''' <summary>
        ''' Port and security are converted with CInt by GetWRMailInfo; Initialize sets both to 0.
        ''' </summary>
        Dim MAIL_PORT As Integer
        Dim MAIL_SECURITY As Integer
        Dim INIT_PASS As String
        ''' <summary>
        ''' The value written as the password of every user added by InsertWRTokskUser.
        ''' </summary>
        Dim HASH_PASS As String
        Public Sub Initialize()
            MAIL = ""
            MAIL_ACCOUNT = ""
            MAIL_PASS = ""
            SMTP_SERVER = ""
            MAIL_PORT = 0
            MAIL_SECURITY = 0
            INIT_PASS = ""
            HASH_PASS = ""
        End Sub
    End Structure

    'WebReportメール本文マスタ（契約者用）
    Structure gtypWRMailHonbun
        ''' <summary>
        ''' Filled only in part by GetWRMailHonbun. Image, IsActive, PostedBy, PostedOn and
        ''' SYORI_YMD are never set by it, so they keep what initialize gave them.
        ''' </summary>
        Dim Id As Integer
        Dim KEIYAKU_ID_K As String
        Dim Title As String
        Dim Setumei As String
        Dim Kenmei As String
        Dim Description As String
        Dim Syomei As String
        Dim Image As String
        Dim IsActive As Integer
        Dim PostedBy As String
        Dim PostedOn As String
        Dim SYORI_YMD As String

        Public Sub initialize()
            Id = 0
            KEIYAKU_ID_K = ""
            Title = ""
            Setumei = ""
            Kenmei = ""
            Description = ""
            Syomei = ""
            Image = ""
            IsActive = 0
            PostedBy = ""
            PostedOn = ""
            SYORI_YMD = ""
        End Sub
    End Structure

    ''   WebReportにアップロードする伝票データ
    ' パターン：FK伝票仕訳操作　すべてのパターンですべてのデータが揃う
    Structure gtypWRUploadData
        ''' <summary>
        ''' TKbn chooses the storage folder layout: "tk" by user name and "in" by program ID. It
        ''' also forms part of the CHOBO_ID, and GetWRMaxChoboId relies on the contract ID plus TKbn
        ''' totalling five characters.
        ''' </summary>
        Dim TKbn As String       ' 帳簿区分
        Dim DataNo As String     ' データ番号
        Dim DenNo As String      ' 伝票番号
        ''' <summary>
        ''' Must have at least four characters, because InsertWRChoboM takes T_YYYY from its first
        ''' four.
        ''' </summary>
        Dim DenYmd As String     ' 伝票日付
        Dim TorihikiskCd As String ' 伝票取引先コード
        Dim TorihikiskNm1 As String ' 伝票取引先名１
        Dim TorihikiskNm2 As String ' 伝票取引先名２
        ''' <summary>
        ''' Must name a readable local file. UploadWRChobo opens it, and its extension, lowercased,
        ''' becomes the stored file's extension.
        ''' </summary>
        Dim FilePath As String   ' アップロードデータファイルパス
        Dim PgId As String       ' プログラムID
        Dim PgNm As String       ' プログラム名
        Dim GokeiKin As Decimal  ' 合計金額
        Dim Inpman As String     ' 入力担当者コード
        Public Sub initialize()
            TKbn = ""
            DataNo = ""
            DenNo = ""
            DenYmd = ""
            TorihikiskCd = ""
            TorihikiskNm1 = ""
            TorihikiskNm2 = ""
            FilePath = ""
            PgId = ""
            PgNm = ""
            GokeiKin = 0
            Inpman = ""
        End Sub
    End Structure

End Module
