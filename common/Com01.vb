' Wraps one SqlConnection and at most one SqlTransaction behind the Com01Def.Com01Err result
' codes. SetConnectionString stores a SqlClient connection string built from a string or a .udl
' file. Open is called first by BeginTrans and by each query, update and backup method; it opens
' the connection when needed and sets the session lock timeout. Commands come from NewCommand,
' which attaches the open transaction, and ExecuteAdapter and RunSql run one at a time under
' SyncLock on the instance. SqlErr maps SQL Server error numbers to key and lock codes, and
' failures are appended to a daily log in m_logDir.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Text

''' <summary>
''' データベース接続クラス（SQL Server / System.Data.SqlClient）
''' 接続先は .udl ファイル（UTF-16、OLE DB の初期化文字列）か接続文字列で指定する。
''' 戻り値は Com01Def.Com01Err（Ok=0, Inv=15 データなし, LockErr, PrKeyErr, その他は負数）。
''' Close の後も同じインスタンスを使えるよう、SQL 実行時に接続が閉じていれば開き直す。
''' </summary>
Public Class Com01
    Implements IDisposable

    '-- 戻り値（データクラスの戻り値用） --------------------------------------------------
    ''' <summary>正常</summary>
    Public Const RTN_SUCCESS As Integer = 0
    ''' <summary>データなし</summary>
    Public Const RTN_ERR_NO_DATA As Integer = Com01Def.Com01Err.Inv
    ''' <summary>システムエラー</summary>
    Public Const RTN_ERR_SYSTEM As Integer = Com01Def.Com01Err.Err
    ''' <summary>主キー重複</summary>
    Public Const RTN_ERR_PRKEY As Integer = Com01Def.Com01Err.PrKeyErr
    ''' <summary>ロックエラー</summary>
    Public Const RTN_ERR_LOCK As Integer = Com01Def.Com01Err.LockErr
    ''' <summary>他の処理で更新されている（更新カウンタ不一致）</summary>
    Public Const RTN_ERR_UPDATE As Integer = -100
    ''' <summary>他の処理で削除されている</summary>
    Public Const RTN_ERR_DELETE As Integer = -150
    ''' <summary>使用中のため削除できない</summary>
    Public Const RTN_ERR_USING As Integer = -200

    '-- SQL Server のエラー番号 -------------------------------------------------------------
    Private Const SQLERR_DUP_KEY As Integer = 2627          '主キー制約違反
    ''' <summary>
    ''' SqlErr compares each SqlError in an exception with these numbers: 2627 and 2601 both give
    ''' PrKeyErr, and 1222 and 1205 both give LockErr.
    ''' </summary>
    Private Const SQLERR_DUP_INDEX As Integer = 2601        '一意インデックス違反
    Private Const SQLERR_LOCK_TIMEOUT As Integer = 1222     'ロック要求タイムアウト
    Private Const SQLERR_DEADLOCK As Integer = 1205         'デッドロック

    ''' <summary>ログ出力先フォルダ（SQL エラーをここに書く）</summary>
    Public m_logDir As String = ""
    ''' <summary>接続先サーバーの種類</summary>
    Public m_DBServerFl As Com01Def.genmDBServerFl = Com01Def.genmDBServerFl.Local

    ''' <summary>
    ''' Created on the first Open and set back to Nothing by CloseConnection, so the next Open
    ''' builds a new connection from m_connStr.
    ''' </summary>
    Private m_cnn As SqlConnection = Nothing
    ''' <summary>
    ''' Set only while a transaction from BeginTrans is open. Commit, RollBack and CloseConnection
    ''' dispose and clear it, and BeginTrans refuses to start another while it is set.
    ''' </summary>
    Private m_trn As SqlTransaction = Nothing
    ''' <summary>
    ''' Empty until SetConnectionString succeeds; Open returns ArgErr while it is empty.
    ''' </summary>
    Private m_connStr As String = ""
    ''' <summary>
    ''' Cleared at the start of most public calls, so ErrorMessage describes only the latest one.
    ''' </summary>
    Private m_errMsg As String = ""
    Private m_dbNm As String = ""
    Private m_svrNm As String = ""

    ''' <summary>最後のエラーメッセージ</summary>
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return m_errMsg
        End Get
    End Property

    ''' <summary>データベース名（Initial Catalog）</summary>
    Public ReadOnly Property DatabaseNm() As String
        Get
            Return m_dbNm
        End Get
    End Property

    ''' <summary>サーバー名（Data Source）</summary>
    Public ReadOnly Property DBServerNm() As String
        Get
            Return m_svrNm
        End Get
    End Property

    ''' <summary>
    ''' 接続文字列を設定する。connStr が空なら udlPath の .udl ファイルを読む。
    ''' </summary>
    ''' <returns>0=正常、負数=異常（ErrorMessage に内容）</returns>
    Public Function SetConnectionString(ByVal connStr As String, ByVal udlPath As String) As Integer
        Try
            m_errMsg = ""
            ' Nothing is treated like an empty string, and only a blank connStr leads to reading
            ' the .udl file.
            Dim src As String = If(connStr, "")
            If src.Trim = "" Then
                If udlPath Is Nothing OrElse udlPath.Trim = "" Then
                    m_errMsg = "接続文字列と UDL ファイルの両方が指定されていません。"
                    Return Com01Def.Com01Err.ArgErr
                End If
                If Not File.Exists(udlPath) Then
                    m_errMsg = "UDL ファイルが見つかりません。(" & udlPath & ")"
                    Return Com01Def.Com01Err.Err
                End If
                src = ReadUdl(udlPath)
            End If

            Dim bld As New SqlConnectionStringBuilder()
            ' Each part splits at its first '=', so a value may itself contain '='. Keys match
            ' without regard to case, and a later duplicate overrides an earlier one. For example
            ' "Provider=X;Server=S1;Database=D1" gives Data Source S1 and Initial Catalog D1, and
            ' Provider is dropped from the stored string.
            For Each part As String In src.Split(";"c)
                Dim p As Integer = part.IndexOf("="c)
                ' A part with no '=' or starting with '=' (p <= 0), such as the empty part after a
                ' trailing ';', is skipped.
                If p <= 0 Then Continue For
                Dim key As String = part.Substring(0, p).Trim
                Dim val As String = part.Substring(p + 1).Trim
                Select Case key.ToLowerInvariant
                    Case "data source", "server", "address", "addr"
                        bld.DataSource = val
                    Case "initial catalog", "database"
                        bld.InitialCatalog = val
                    Case "user id", "uid", "user"
                        bld.UserID = val
                    Case "password", "pwd"
                        bld.Password = val
                    Case "integrated security", "trusted_connection"
                        ' "sspi", "true" or "yes" in any case turn integrated security on; any
                        ' other value, such as "no", turns it off.
                        bld.IntegratedSecurity = (val.ToLowerInvariant = "sspi" OrElse val.ToLowerInvariant = "true" OrElse val.ToLowerInvariant = "yes")
                    Case "persist security info"
                        bld.PersistSecurityInfo = (val.ToLowerInvariant = "true")
                    Case Else
                        ' Provider など OLE DB 専用のキーは SqlClient では使わない
                End Select
            Next
            ' Checked after parsing, because a string with no recognized server key still parses
            ' without error.
            If bld.DataSource = "" Then
                m_errMsg = "接続先サーバー(Data Source)が指定されていません。"
                Return Com01Def.Com01Err.ArgErr
            End If
            bld.ConnectTimeout = Com01Def.C_cnnTimeout

            ' 既存の接続は閉じて、新しい接続先で開き直す
            CloseConnection()
            m_connStr = bld.ConnectionString
            m_dbNm = bld.InitialCatalog
            m_svrNm = bld.DataSource
            ' The test ignores case, so "tcp:abc.database.windows.net,1433" is classed Cloud and
            ' "SVR1\INST" is classed Local.
            If m_svrNm.ToLowerInvariant.Contains(".database.windows.net") Then
                m_DBServerFl = Com01Def.genmDBServerFl.Cloud
            Else
                m_DBServerFl = Com01Def.genmDBServerFl.Local
            End If
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            m_errMsg = ex.Message
            WriteErrLog("SetConnectionString", ex.Message, "")
            Return Com01Def.Com01Err.Err
        End Try
    End Function

    ''' <summary>.udl（UTF-16）から OLE DB の初期化文字列を取り出す</summary>
    Private Shared Function ReadUdl(ByVal udlPath As String) As String
        Dim text As String
        ' With detection on, a byte order mark in the file overrides the UTF-16 default.
        Using sr As New StreamReader(udlPath, Encoding.Unicode, True)
            text = sr.ReadToEnd()
        End Using
        Dim sb As New StringBuilder
        ' Blank lines, section headers starting with '[' and comment lines starting with ';' are
        ' dropped. The remaining lines are joined with ';' so SetConnectionString can split them
        ' as one string. A file holding "[oledb]", a ';' comment and "Data Source=S1" yields "Data
        ' Source=S1".
        For Each line As String In text.Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)
            ' U+FEFF is trimmed as well, in case a byte order mark is left at the start of the
            ' first line.
            Dim t As String = line.Trim(" "c, vbTab(0), ChrW(&HFEFF))
            If t = "" OrElse t.StartsWith("[") OrElse t.StartsWith(";") Then Continue For
            If sb.Length > 0 Then sb.Append(";")
            sb.Append(t)
        Next
        Return sb.ToString
    End Function

    ''' <summary>接続を開く</summary>
    ''' <returns>0=正常、負数=異常（ErrorMessage に内容）</returns>
    Public Function Open() As Integer
        m_errMsg = ""
        Try
            If m_connStr = "" Then
                m_errMsg = "接続文字列が設定されていません。"
                Return Com01Def.Com01Err.ArgErr
            End If
            If m_cnn Is Nothing Then
                m_cnn = New SqlConnection(m_connStr)
            End If
            ' Only a connection that is not already open is touched. A state other than Closed,
            ' such as Broken, is closed first because Open requires a closed connection.
            If m_cnn.State <> ConnectionState.Open Then
                If m_cnn.State <> ConnectionState.Closed Then m_cnn.Close()
                m_cnn.Open()
                ' The lock timeout is set only right after opening; an already open connection
                ' keeps the setting it got when it was opened.
                Using cmd As SqlCommand = m_cnn.CreateCommand()
                    ' ロック待ちの上限（ミリ秒）。超えると 1222 が返り LockErr になる
                    cmd.CommandText = "SET LOCK_TIMEOUT " & CStr(CInt(Com01Def.C_lockTimeout))
                    cmd.CommandTimeout = Com01Def.C_sqlTimeout
                    cmd.ExecuteNonQuery()
                End Using
            End If
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            m_errMsg = ex.Message
            WriteErrLog("Open", ex.Message, "")
            ' Closing on failure leaves m_cnn Nothing, so the next call starts with a new
            ' SqlConnection; it also drops any transaction.
            CloseConnection()
            Return Com01Def.Com01Err.Err
        End Try
    End Function

    ''' <summary>接続を閉じる（同じインスタンスは次の SQL 実行時に開き直す）</summary>
    Public Sub Close()
        CloseConnection()
    End Sub

    Private Sub CloseConnection()
        Try
            ' A failed rollback, for example on a broken connection, is ignored so that the
            ' connection still gets closed.
            If m_trn IsNot Nothing Then
                Try
                    m_trn.Rollback()
                Catch
                End Try
                m_trn.Dispose()
                m_trn = Nothing
            End If
            If m_cnn IsNot Nothing Then
                m_cnn.Close()
                m_cnn.Dispose()
                m_cnn = Nothing
            End If
        Catch ex As Exception
            ' Both fields are reset even when closing throws, so the instance can be opened again
            ' later.
            m_cnn = Nothing
            m_trn = Nothing
        End Try
    End Sub

    ''' <summary>接続を閉じて破棄する</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' m_connStr is kept, so a disposed instance reopens on its next query just as it does
        ' after Close.
        CloseConnection()
    End Sub

    ''' <summary>
    ''' SELECT を実行して ds に表を作る。tableName が空なら ds.Tables(0) になる。
    ''' </summary>
    ''' <returns>Ok=行あり、Inv=行なし（表はある）、LockErr、負数=異常</returns>
    Public Function ExecuteAdapter(ByVal sql As String, ByRef ds As DataSet) As Com01Def.Com01Err
        Return ExecuteAdapter(sql, ds, "")
    End Function

    ''' <summary>SELECT を実行して ds に表を作る。値は prms（@名前）で渡す。</summary>
    Public Function ExecuteAdapter(ByVal sql As String, ByRef ds As DataSet, ByVal tableName As String, ParamArray prms() As SqlParameter) As Com01Def.Com01Err
        m_errMsg = ""
        If sql Is Nothing OrElse sql.Trim = "" Then
            m_errMsg = "SQL文が指定されていません。"
            Return Com01Def.Com01Err.ArgErr
        End If
        ' A Nothing ds is replaced by a new DataSet, which reaches the caller through ByRef.
        If ds Is Nothing Then ds = New DataSet
        ' "Table" is used when no name is given, so the two-argument overload fills
        ' ds.Tables("Table").
        Dim nm As String = If(tableName Is Nothing OrElse tableName = "", "Table", tableName)
        ' 同じ接続を画面とバックグラウンド処理が使うので、一度に一つずつ実行する
        SyncLock Me
            Try
                If Open() <> Com01Def.Com01Err.Ok Then Return Com01Def.Com01Err.Err
                Using cmd As SqlCommand = NewCommand(sql, prms)
                    Using da As New SqlDataAdapter(cmd)
                        ' Fill adds rows to an existing table of the same name instead of
                        ' replacing it, and cnt counts only the rows this call added or refreshed.
                        Dim cnt As Integer = da.Fill(ds, nm)
                        ' Clearing detaches the caller's SqlParameter objects, because a parameter
                        ' can belong to only one command's collection at a time and may be passed
                        ' again.
                        cmd.Parameters.Clear()
                        ' The table always exists after this step, even for zero rows, so callers
                        ' can read ds.Tables(nm) after an Inv result.
                        If Not ds.Tables.Contains(nm) Then ds.Tables.Add(nm)
                        If cnt = 0 Then Return Com01Def.Com01Err.Inv
                    End Using
                End Using
                Return Com01Def.Com01Err.Ok
            Catch ex As SqlException
                Return SqlErr("ExecuteAdapter", ex, sql)
            Catch ex As Exception
                m_errMsg = ex.Message
                WriteErrLog("ExecuteAdapter", ex.Message, sql)
                Return Com01Def.Com01Err.Err
            End Try
        End SyncLock
    End Function

    ''' <summary>更新系 SQL を実行する</summary>
    ''' <param name="affected">影響を受けた行数</param>
    ''' <returns>Ok、LockErr、PrKeyErr、負数=異常</returns>
    Public Function RunSql(ByVal sql As String) As Com01Def.Com01Err
        ' The literal 0 goes to a ByRef parameter, so the affected count is computed and then
        ' discarded.
        Return RunSql(sql, 0)
    End Function

    ''' <summary>更新系 SQL を実行する。値は prms（@名前）で渡す。</summary>
    Public Function RunSql(ByVal sql As String, ByRef affected As Integer, ParamArray prms() As SqlParameter) As Com01Def.Com01Err
        m_errMsg = ""
        ' Reset first, so it reads 0 after any argument or SQL failure.
        affected = 0
        If sql Is Nothing OrElse sql.Trim = "" Then
            m_errMsg = "SQL文が指定されていません。"
            Return Com01Def.Com01Err.ArgErr
        End If
        ' 同じ接続を画面とバックグラウンド処理が使うので、一度に一つずつ実行する
        SyncLock Me
            Try
                If Open() <> Com01Def.Com01Err.Ok Then Return Com01Def.Com01Err.Err
                Using cmd As SqlCommand = NewCommand(sql, prms)
                    ' ExecuteNonQuery returns -1 when the statement reports no row count, for
                    ' example under SET NOCOUNT ON.
                    affected = cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                End Using
                Return Com01Def.Com01Err.Ok
            Catch ex As SqlException
                Return SqlErr("RunSql", ex, sql)
            Catch ex As Exception
                m_errMsg = ex.Message
                WriteErrLog("RunSql", ex.Message, sql)
                Return Com01Def.Com01Err.Err
            End Try
        End SyncLock
    End Function

    ''' <summary>トランザクション開始</summary>
    Public Function BeginTrans() As Com01Def.Com01Err
        m_errMsg = ""
        Try
            If Open() <> Com01Def.Com01Err.Ok Then Return Com01Def.Com01Err.Err
            ' Open runs before this check. A second BeginTrans returns Err and leaves the existing
            ' transaction open and usable.
            If m_trn IsNot Nothing Then
                m_errMsg = "トランザクションは既に開始されています。"
                Return Com01Def.Com01Err.Err
            End If
            m_trn = m_cnn.BeginTransaction()
            Return Com01Def.Com01Err.Ok
        Catch ex As SqlException
            m_trn = Nothing
            Return SqlErr("BeginTrans", ex, "")
        Catch ex As Exception
            m_trn = Nothing
            m_errMsg = ex.Message
            WriteErrLog("BeginTrans", ex.Message, "")
            Return Com01Def.Com01Err.Err
        End Try
    End Function

    ''' <summary>コミット</summary>
    Public Function Commit() As Com01Def.Com01Err
        m_errMsg = ""
        If m_trn Is Nothing Then
            m_errMsg = "トランザクションが開始されていません。"
            Return Com01Def.Com01Err.Err
        End If
        Try
            m_trn.Commit()
            Return Com01Def.Com01Err.Ok
        Catch ex As SqlException
            Return SqlErr("Commit", ex, "")
        Catch ex As Exception
            m_errMsg = ex.Message
            WriteErrLog("Commit", ex.Message, "")
            Return Com01Def.Com01Err.Err
        Finally
            ' The transaction is cleared even when Commit fails. A failed commit, such as a
            ' deadlock returned as LockErr, therefore leaves no transaction behind, and the next
            ' BeginTrans can start.
            If m_trn IsNot Nothing Then m_trn.Dispose()
            m_trn = Nothing
        End Try
    End Function

    ''' <summary>ロールバック（トランザクションがなければ何もしない）</summary>
    Public Function RollBack() As Com01Def.Com01Err
        m_errMsg = ""
        ' Returning Ok when nothing is open lets callers roll back unconditionally in cleanup
        ' code.
        If m_trn Is Nothing Then Return Com01Def.Com01Err.Ok
        Try
            m_trn.Rollback()
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            m_errMsg = ex.Message
            WriteErrLog("RollBack", ex.Message, "")
            Return Com01Def.Com01Err.Err
        Finally
            If m_trn IsNot Nothing Then m_trn.Dispose()
            m_trn = Nothing
        End Try
    End Function

    ''' <summary>
    ''' サーバーの現在日時。dateOnly=False は "yyyy/MM/dd HH:mm:ss"、True は "yyyyMMdd"。
    ''' 取得できないときは空文字。
    ''' </summary>
    Public Function GetSvrTime(Optional ByVal dateOnly As Boolean = False) As String
        Dim dt As Date
        If Not QueryDate("SELECT GETDATE()", dt) Then Return ""
        If dateOnly Then
            ' InvariantCulture keeps the '/' and ':' separators literal whatever the machine's
            ' culture is.
            Return dt.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)
        End If
        Return dt.ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>日本標準時（サーバーの UTC 時刻 + 9 時間）</summary>
    Public Function Get_JaoanStandartTime() As Date
        Dim dt As Date
        ' Unlike GetSvrTime, a failure here throws, carrying the message from QueryDate. The
        ' result is the server's UTC clock plus nine hours, not the client clock.
        If Not QueryDate("SELECT GETUTCDATE()", dt) Then
            Throw New InvalidOperationException(m_errMsg)
        End If
        Return dt.AddHours(9)
    End Function

    Private Function QueryDate(ByVal sql As String, ByRef dt As Date) As Boolean
        m_errMsg = ""
        Try
            If Open() <> Com01Def.Com01Err.Ok Then Return False
            Using cmd As SqlCommand = NewCommand(sql)
                ' A NULL or non-date scalar makes CDate throw, which is caught and reported as
                ' False.
                dt = CDate(cmd.ExecuteScalar())
            End Using
            Return True
        Catch ex As Exception
            m_errMsg = ex.Message
            WriteErrLog("QueryDate", ex.Message, sql)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' データベースをファイルにバックアップする
    ''' </summary>
    ''' <param name="path">バックアップファイルのパス（サーバー側）</param>
    ''' <param name="overwrite">True=既存のファイルを上書き（WITH INIT）</param>
    ''' <returns>0=正常、負数=異常（ErrorMessage に内容）</returns>
    Public Function BackupToDisc(ByVal path As String, ByVal overwrite As Boolean) As Integer
        m_errMsg = ""
        ' The database name is bracketed with ']' doubled, so "a]b" becomes "[a]]b]". The path
        ' goes in as a parameter rather than being spliced into the text.
        Dim sql As String = "BACKUP DATABASE [" & m_dbNm.Replace("]", "]]") & "] TO DISK = @path" & If(overwrite, " WITH INIT", "")
        Try
            If Open() <> Com01Def.Com01Err.Ok Then Return Com01Def.Com01Err.Err
            Using cmd As SqlCommand = NewCommand(sql)
                cmd.Parameters.Add("@path", SqlDbType.NVarChar, 4000).Value = path
                ' バックアップは時間がかかるので時間制限なし
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()
            End Using
            Return Com01Def.Com01Err.Ok
        Catch ex As SqlException
            Return SqlErr("BackupToDisc", ex, sql & " (" & path & ")")
        Catch ex As Exception
            m_errMsg = ex.Message
            WriteErrLog("BackupToDisc", ex.Message, sql & " (" & path & ")")
            Return Com01Def.Com01Err.Err
        End Try
    End Function

    Private Function NewCommand(ByVal sql As String, Optional ByVal prms() As SqlParameter = Nothing) As SqlCommand
        ' m_cnn must already exist, so every caller runs Open before building a command.
        Dim cmd As SqlCommand = m_cnn.CreateCommand()
        cmd.CommandText = sql
        If prms IsNot Nothing Then
            For Each prm As SqlParameter In prms
                ' Nothing becomes DBNull because SqlClient treats a parameter whose value is
                ' Nothing as not supplied.
                If prm.Value Is Nothing Then prm.Value = DBNull.Value
                cmd.Parameters.Add(prm)
            Next
        End If
        cmd.CommandTimeout = Com01Def.C_sqlTimeout
        ' SqlClient rejects a command on a connection with a pending local transaction unless its
        ' Transaction is set, so every command joins m_trn while it is open.
        If m_trn IsNot Nothing Then cmd.Transaction = m_trn
        Return cmd
    End Function

    ''' <summary>SqlException を戻り値に振り分け、ログに書く</summary>
    Private Function SqlErr(ByVal where As String, ByVal ex As SqlException, ByVal sql As String) As Com01Def.Com01Err
        m_errMsg = ex.Message
        WriteErrLog(where, "(" & ex.Number & ") " & ex.Message, sql)
        ' The first error in the list with a matching number decides the code. An exception
        ' carrying 2601 gives PrKeyErr, and one with no listed number gives Err. The log line
        ' shows only ex.Number, the first error's number.
        For Each er As SqlError In ex.Errors
            Select Case er.Number
                Case SQLERR_DUP_KEY, SQLERR_DUP_INDEX
                    Return Com01Def.Com01Err.PrKeyErr
                Case SQLERR_LOCK_TIMEOUT, SQLERR_DEADLOCK
                    Return Com01Def.Com01Err.LockErr
            End Select
        Next
        Return Com01Def.Com01Err.Err
    End Function

    ''' <summary>m_logDir に SQL エラーを書く（m_logDir 未設定なら書かない）</summary>
    Private Sub WriteErrLog(ByVal where As String, ByVal msg As String, ByVal sql As String)
        Try
            ' One file per day, Com01_yyyyMMdd.log, is written in m_logDir. The folder is created
            ' on the first write, and the file is appended in UTF-8.
            If m_logDir Is Nothing OrElse m_logDir.Trim = "" Then Exit Sub
            Dim dir As String = m_logDir
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Dim fn As String = System.IO.Path.Combine(dir, "Com01_" & Now.ToString("yyyyMMdd") & ".log")
            Dim sb As New StringBuilder
            sb.Append(Now.ToString("yyyy/MM/dd HH:mm:ss")).Append(" [").Append(where).Append("] ").AppendLine(msg)
            If sql IsNot Nothing AndAlso sql <> "" Then sb.AppendLine("  SQL: " & sql)
            File.AppendAllText(fn, sb.ToString, Encoding.UTF8)
        Catch
            ' ログが書けなくても処理は続ける
        End Try
    End Sub
End Class
