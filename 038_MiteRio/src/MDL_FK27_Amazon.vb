' Provides license checks and maintenance of the terminal master table C01_TANMATU, working
' against two SQL Server databases. The license database is reached through the shared connection
' gcnnAmazon. FK27_Connect_AmazonInfo builds that connection from the module fields, and
' FK27_CheckLicenseKey_CanUse queries through it, so the connect routine has to run first. The
' terminal master lives in a database named by a .udl file; the read, insert and update routines
' each create their own Com01, run their SQL, then close and dispose it in Finally. Every routine
' seeds its Integer result with -255, clears or fills a ByRef error message, and turns exceptions
' into that message instead of rethrowing.
Option Strict Off
Option Explicit On

Imports System.Text

Module MDL_FK27_Amazon

#Region "説明"
    'MDL_FK27_Amazon
    '
    '機能: Amazon関連の共通処理
#End Region
    Private Const C_AZURE_PWD As String = "YOUR_PASSWORD" 'パスワードは暗号を外し

    ''' <summary>
    ''' Shared license-database connection, replaced by FK27_Connect_AmazonInfo on each call and
    ''' read by FK27_CheckLicenseKey_CanUse. If the check runs before any connect, the Nothing
    ''' reference throws, the Catch handles it, and the check returns -255.
    ''' </summary>
    Public gcnnAmazon As Com01

    ''' <summary>
    ''' Public fields for the server and catalog, so callers can change them before
    ''' FK27_Connect_AmazonInfo concatenates them into the connection string.
    ''' </summary>
    Public CG_AMAZONINFO_SERVER As String = "license-db.example"
    Public CG_AMAZONINFO_DB As String = "AmazonInfo"


    Public Enum enumLicendseType
        normal = 0
        taiken = 1
    End Enum

    ''' <summary>
    ''' Amazon DB接続
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function FK27_Connect_AmazonInfo(ByRef PO_ErrMsg As String) As Integer

        ' Seeding the return value with -255 makes every exit that doesn't reach the final
        ' assignment report an error. The early Return -100 statements override this for setup and
        ' open failures.
        FK27_Connect_AmazonInfo = -255

        Try

            PO_ErrMsg = ""
            ' Each call builds a new Com01 and stores it in the shared field, replacing whatever
            ' instance earlier callers were using.
            gcnnAmazon = New Com01

            'SQL Serverへの接続情報を設定
            If gcnnAmazon.SetConnectionString(
            "Data Source=" + CG_AMAZONINFO_SERVER + ";" &
            "User ID=appuser;Initial Catalog=" + CG_AMAZONINFO_DB + ";" &
            "Password=" & C_AZURE_PWD & ";", "") <> 0 Then
                PO_ErrMsg = "ライセンス確認用情報の設定に失敗しました"
                Return -100
            End If

            'SQL Serverへ接続
            If gcnnAmazon.Open() <> 0 Then
                PO_ErrMsg = "ライセンス確認用情報への接続に失敗しました"
                Return -100
            End If
            ' The log directory is assigned only after Open succeeds, so a failed connect leaves
            ' the new instance without it.
            gcnnAmazon.m_logDir = FK01.gstrMyLogDirNm

            FK27_Connect_AmazonInfo = 0


        Catch ex As Exception
            ' A StackTrace created inside the Catch has the current method at frame 0. The message
            ' therefore ends with this module's type name and this method's name, after the
            ' exception text and a blank line.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString + vbCrLf & _
                        sf.GetMethod().Name

        Finally
            Try
                gcnnAmazon.Close()
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' ライセンスキー有効チェック
    ''' </summary>
    ''' <param name="PI_licenseKey">ライセンスキー</param>
    ''' <param name="PI_pkType">USBタイプ -1:問合せ条件としない</param>
    ''' <param name="PO_usableMonths">使用可能期間</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>ステータス 0:正規 -255:エラー 左記以外の数値:選択するライセンスキーの状態により
    '''     　　　　 15:新規または更新
    '''     　　　　 30:別端末使用中
    ''' </returns>
    Public Function FK27_CheckLicenseKey_CanUse(
        ByVal PI_licenseKey As String,
        ByVal PI_pkType As Integer,
        ByRef PO_usableMonths As Integer,
        ByRef PO_ErrMsg As String,
        Optional ByRef PO_ds As DataSet = Nothing
    ) As Integer

        Dim stSQL As New StringBuilder()

        ' -255 stays the result for a failed fetch and for any exception. Other values are set
        ' only by the branch that classifies the first returned row.
        FK27_CheckLicenseKey_CanUse = -255

        Try
            PO_ErrMsg = ""
            PO_usableMonths = 0
            stSQL.Length = 0
            stSQL.AppendLine("SELECT * ")
            stSQL.AppendLine("FROM ")
            ' UPDLOCK asks SQL Server for update locks on the rows it reads, rather than shared
            ' locks.
            stSQL.AppendLine(" LICENSE_TABLE WITH(UPDLOCK)")
            stSQL.AppendLine("WHERE ")
            ' The key is trimmed and each single quote is doubled before being embedded as a
            ' string literal. For example, ab'c becomes 'ab''c'.
            stSQL.AppendLine(" LICENSE_KEY = '" + Replace(PI_licenseKey.Trim, "'", "''") + "' ")

            ' Passing -1 as the PK type leaves the PK_TYPE condition out, so the key alone selects
            ' the rows.
            If PI_pkType <> -1 Then
                stSQL.AppendLine(" AND PK_TYPE = " & PI_pkType & " ")
            End If
            '*************************
            ' ライセンス認証情報取得
            '*************************
            PO_ds = New DataSet
            ' The status code, not the row count, drives the decisions that follow. Inv is treated
            ' as "no matching row" rather than as a failure.
            Dim st996 As Com01Def.Com01Err = gcnnAmazon.ExecuteAdapter(stSQL.ToString, PO_ds, "")
            ' Any status other than success or Inv ends the function with -255, and PO_ds keeps
            ' whatever the adapter left in it.
            If st996 <> 0 And
               st996 <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "ライセンス情報の取得に失敗しました"
                Exit Function
            End If

            '*********************************************************
            ' キーが存在しない場合は新規(更新)または解約済 
            '*********************************************************
            If st996 = Com01Def.Com01Err.Inv Then
                ' A key with no row returns 15, the same code as an unused key. Callers cannot
                ' tell these two cases apart from the result.
                Return 15
            End If

            '**************************************************
            ' 別端末が使用中
            '**************************************************
            If CStr(PO_ds.Tables(0).Rows(0).Item("SELF_DB_SERVER")).Trim() = "" AndAlso
                CStr(PO_ds.Tables(0).Rows(0).Item("SELF_DB_NAME")).Trim() = "" AndAlso
                CInt(PO_ds.Tables(0).Rows(0).Item("SIYO_KBN")) = 1 Then
                '使用区分=使用中
                PO_usableMonths = CInt(PO_ds.Tables(0).Rows(0).Item("USABLE_MONTHS"))
            Else
                ' Only the first row is examined. Both SELF fields blank with SIYO_KBN=1 gives 0
                ' and sets PO_usableMonths from USABLE_MONTHS. Both SELF fields filled gives 30.
                ' Any other mix gives 15, for example both blank with SIYO_KBN=0, or only one SELF
                ' field filled. A DBNull in a column read through CStr or CInt throws, which lands
                ' in the Catch and yields -255.
                If CStr(PO_ds.Tables(0).Rows(0).Item("SELF_DB_SERVER")).Trim() <> "" AndAlso
                   CStr(PO_ds.Tables(0).Rows(0).Item("SELF_DB_NAME")).Trim() <> "" Then
                    FK27_CheckLicenseKey_CanUse = 30 '別端末使用中
                    Exit Function
                End If
                FK27_CheckLicenseKey_CanUse = 15 '未使用なら更新可
                Exit Function
            End If

            ' Reached only through the usable branch, where PO_usableMonths has already been set.
            FK27_CheckLicenseKey_CanUse = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf &
                        sf.GetMethod().ReflectedType.ToString + vbCrLf &
                        sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' ふくろうの端末マスタから全レコード取得
    ''' </summary>
    ''' <param name="PI_udlPath">ふくろうDB接続用udlファイルパス 例:c:\LORNEFEN\FKHB\HBDB01.udl</param>
    ''' <param name="PO_ds">取得したデータ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納先 </param>
    ''' <returns>ステータス 0:正常 -255:エラー -100:接続エラー</returns>
    Public Function FK27_Read_C01_TANMATU(
        ByVal PI_udlPath As String,
        ByVal PO_ds As DataSet,
        ByRef PO_ErrMsg As String
    ) As Integer

        ' The Com01 starts as Nothing so the Finally block can tell whether a connection object
        ' was ever created.
        Dim stSQL As New StringBuilder()
        Dim clsCom01 As Com01 = Nothing

        FK27_Read_C01_TANMATU = -255

        Try
            PO_ErrMsg = ""
            ' The caller must supply the DataSet; the rows are added to that instance. A Nothing
            ' argument returns -255 with a message before any connection is attempted.
            If PO_ds Is Nothing Then
                PO_ErrMsg = "ふくろうDBの端末マスタ取得先のインスタンスが作成されていません"
                Exit Function
            End If

            '************************************************
            ' 接続文字列を設定
            '************************************************
            clsCom01 = New Com01
            '------------------------------------------------
            '0 or plus   ：正常終了
            '        -1  ：設定失敗(Open時Error)
            '        -999：内部的チェック構文でのError
            '------------------------------------------------
            If clsCom01.SetConnectionString("", PI_udlPath) < 0 Then
                ' A setup failure returns -255, not -100. Only a failed Open reports -100, so
                ' callers can tell configuration errors from connection errors.
                PO_ErrMsg = "ふくろうDBへの接続設定に失敗しました" & vbCrLf &
                        clsCom01.ErrorMessage
                Exit Function
            End If

            '*****************************************************************
            ' オープン
            '*****************************************************************
            '------------------------------------------------
            '0 or plus   ：正常終了
            '        -1  ：事象PGでError
            '        -2  ：Openの失敗
            '            ：ConnectionString設定されていない
            '------------------------------------------------
            If clsCom01.Open() <> 0 Then
                PO_ErrMsg = "ふくろうDBへの接続に失敗しました" & vbCrLf &
                        clsCom01.ErrorMessage
                Return -100
            End If

            '*****************************************************************
            ' SELECT句
            '*****************************************************************
            'V2_20190311_課題5 取得列追加
            stSQL.Length = 0
            ' Only RISID, YUKO_LIMIT_YMD and LICENSE_KEY are selected. Callers reading other
            ' columns from PO_ds will not find them.
            stSQL.AppendLine("SELECT ")
            stSQL.AppendLine(" RISID ")
            stSQL.AppendLine(" ,YUKO_LIMIT_YMD ")
            stSQL.AppendLine(" ,LICENSE_KEY ")
            stSQL.AppendLine("FROM ")
            stSQL.AppendLine(" C01_TANMATU ")
            ' Ordering by RISID sorts the terminal IDs as the database compares that column.
            stSQL.AppendLine("ORDER BY RISID ")

            '*****************************************************************
            ' データセット取得
            '*****************************************************************
            '------------------------------------------------
            '0 or plus   :データセット
            '       DBNull: 該当データなし
            '         -1 : エラー
            '         -2 : コネクションが閉じている
            '         -3 : デッドロックでのエラー
            '------------------------------------------------
            If clsCom01.ExecuteAdapter(stSQL.ToString, PO_ds, "") < 0 Then
                ' Only negative adapter codes count as failure. An empty table still returns 0,
                ' leaving PO_ds without data rows.
                PO_ErrMsg = "ふくろうの端末マスタの取得に失敗しました"
                Exit Function
            End If

            FK27_Read_C01_TANMATU = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf &
                        sf.GetMethod().ReflectedType.ToString + vbCrLf &
                        sf.GetMethod().Name
        Finally
            '************************************************
            ' クローズ
            '************************************************
            If clsCom01 IsNot Nothing Then
                ' Close and Dispose failures are swallowed so cleanup cannot replace the status or
                ' message already set.
                Try
                    clsCom01.Close()
                    clsCom01.Dispose()
                    clsCom01 = Nothing
                Catch ex As Exception

                End Try
            End If
        End Try

    End Function

    ''' <summary>
    ''' ふくろうの端末マスタに1レコードINSERT
    ''' </summary>
    ''' <param name="PI_udlPath">ふくろうDB接続用udlファイルパス 例:c:\LORNEFEN\FKHB\HBDB01.udl</param>
    ''' <param name="PI_LicenseKey"></param>
    ''' <param name="PI_yukoLimitYmd"></param>
    ''' <param name="PI_selfUserId"></param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>ステータス 0:正常 -255:エラー -100:接続エラー</returns>
    Public Function FK27_Insert_C01_TANMATU(
        ByVal PI_udlPath As String,
        ByVal PI_LicenseKey As String,
        ByVal PI_yukoLimitYmd As String,
        ByVal PI_selfUserId As String,
        ByRef PO_ErrMsg As String
    ) As Integer

        Dim stSQL As New StringBuilder()
        Dim clsCom01 As Com01 = Nothing
        Dim st996 As Com01Def.Com01Err, stRisId As String

        ' As in the other routines, -255 covers the read, duplicate-check and insert failures.
        ' Only Open failure returns -100.
        FK27_Insert_C01_TANMATU = -255

        Try
            PO_ErrMsg = ""

            '************************************************
            ' 接続文字列を設定
            '************************************************
            clsCom01 = New Com01
            '------------------------------------------------
            '0 or plus   ：正常終了
            '        -1  ：設定失敗(Open時Error)
            '        -999：内部的チェック構文でのError
            '------------------------------------------------
            If clsCom01.SetConnectionString("", PI_udlPath) < 0 Then
                PO_ErrMsg = "ふくろうDBへの接続設定に失敗しました" & vbCrLf &
                        clsCom01.ErrorMessage
                Exit Function
            End If

            '*****************************************************************
            ' オープン
            '*****************************************************************
            '------------------------------------------------
            '0 or plus   ：正常終了
            '        -1  ：事象PGでError
            '        -2  ：Openの失敗
            '            ：ConnectionString設定されていない
            '------------------------------------------------
            st996 = clsCom01.Open()
            If st996 <> 0 Then
                PO_ErrMsg = "ふくろうDBへの接続に失敗しました" & vbCrLf &
                        clsCom01.ErrorMessage

                Return -100
            End If

            '************************************************
            ' 最大の端末IDを取得し＋１する
            '************************************************
            stSQL.Length = 0
            ' Takes the highest RISID, so the new ID is derived from the last one in descending
            ' order.
            stSQL.AppendLine("SELECT TOP 1 RISID FROM C01_TANMATU ORDER BY RISID DESC ")
            Dim ds01 As New DataSet
            ' Negative codes are failures. Inv, handled next, means the table has no rows yet.
            st996 = clsCom01.ExecuteAdapter(stSQL.ToString, ds01, "")

            If st996 < 0 Then
                PO_ErrMsg = "ふくろうの端末マスタの取得に失敗しました"
                Exit Function
            End If

            ' An empty table starts numbering at WS01.
            If st996 = Com01Def.Com01Err.Inv Then
                stRisId = "WS01"
            Else
                ' Strips the "WS" prefix, adds one and pads to two digits. For example, WS07
                ' becomes 7, then 8, then WS08; WS09 becomes WS10.
                stRisId = CStr(ds01.Tables(0).Rows(0).Item("RISID")).Trim().Replace("WS", "")
                stRisId = "WS" + (CInt(stRisId) + 1).ToString("00")
            End If

            '************************************************
            ' 念のためキーが重複していないかチェック
            '************************************************
            stSQL.Length = 0
            ' Looks for an existing row with the same key before inserting. The key is
            ' quote-doubled but not trimmed, unlike the license check.
            stSQL.AppendLine("SELECT * FROM C01_TANMATU WHERE LICENSE_KEY = '" + Replace(PI_LicenseKey, "'", "''") + "'")
            ' The result goes into a separately named table, DOUBLE_CHK, in the same ds01, so the
            ' RISID table read earlier is left intact.
            st996 = clsCom01.ExecuteAdapter(stSQL.ToString, ds01, "DOUBLE_CHK")

            If st996 < 0 Then
                PO_ErrMsg = "ふくろうの端末マスタの取得に失敗しました"
                Exit Function
            End If

            '重複している場合
            If st996 = 0 Then
                ' Status 0 means at least one row matched. The insert is skipped and the function
                ' returns -255 with this message.
                PO_ErrMsg = "ふくろうの端末マスタに登録するライセンスキーが重複しています"
                Exit Function
            End If

            '************************************************
            '   追加処理
            '************************************************
            stSQL.Length = 0
            stSQL.AppendLine("INSERT INTO C01_TANMATU ")
            stSQL.AppendLine(" ( ")
            stSQL.AppendLine(" RISID ")
            stSQL.AppendLine(" ,YUKO_LIMIT_YMD ")
            stSQL.AppendLine(" ,LICENSE_KEY ")
            stSQL.AppendLine(" ,SELF_USER_ID ")
            stSQL.AppendLine(" ,TRK_YMD ")
            stSQL.AppendLine(" ,MNT_YMD ")
            stSQL.AppendLine(") ")
            stSQL.AppendLine(" VALUES  ")
            stSQL.AppendLine(" ( ")
            ' The RISID is generated above from digits and the "WS" prefix, so it is embedded
            ' without quote doubling.
            stSQL.AppendLine(" '" + stRisId + "' ")
            stSQL.AppendLine(" ,'" + Replace(PI_yukoLimitYmd, "'", "''") + "' ")
            stSQL.AppendLine(" ,'" + Replace(PI_LicenseKey, "'", "''") + "' ")
            stSQL.AppendLine(" ,'" + Replace(PI_selfUserId, "'", "''") + "' ")
            ' TRK_YMD and MNT_YMD both take the database server's time from separate GetSvrTime
            ' calls, rather than the client clock.
            stSQL.AppendLine(" ,'" + clsCom01.GetSvrTime(False) + "' ")
            stSQL.AppendLine(" ,'" + clsCom01.GetSvrTime(False) + "' ")
            stSQL.AppendLine(") ")
            ' Only a negative RunSql result counts as failure; any other value lets the function
            ' return 0.
            st996 = clsCom01.RunSql(stSQL.ToString, 0)
            If st996 < 0 Then
                PO_ErrMsg = "ふくろうの端末マスタの追加に失敗しました"
                Exit Function
            End If

            FK27_Insert_C01_TANMATU = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf &
                        sf.GetMethod().ReflectedType.ToString + vbCrLf &
                        sf.GetMethod().Name
        Finally
            '************************************************
            ' クローズ
            '************************************************
            If clsCom01 IsNot Nothing Then
                Try
                    clsCom01.Close()
                    clsCom01.Dispose()
                    clsCom01 = Nothing
                Catch ex As Exception

                End Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' ふくろうの端末マスタにUPDATE
    ''' </summary>
    ''' <param name="PI_udlPath">ふくろうDB接続用udlファイルパス 例:c:\LORNEFEN\FKHB\HBDB01.udl</param>
    ''' <param name="PI_NextLicenseKey"></param>
    ''' <param name="PI_yukoLimitYmd"></param>
    ''' <param name="PI_oldLicenseKey"></param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>ステータス 0:正常 -255:エラー -100:接続エラー</returns>
    Public Function FK27_Update_C01_TANMATU(
        ByVal PI_udlPath As String,
        ByVal PI_NextLicenseKey As String,
        ByVal PI_yukoLimitYmd As String,
        ByVal PI_oldLicenseKey As String,
        ByRef PO_ErrMsg As String
    ) As Integer

        Dim stSQL As New StringBuilder()
        Dim clsCom01 As Com01 = Nothing

        ' Setup failures and exceptions leave -255, while a failed Open returns -100 as in the
        ' insert routine.
        FK27_Update_C01_TANMATU = -255

        Try
            PO_ErrMsg = ""

            '************************************************
            ' 接続文字列を設定
            '************************************************
            clsCom01 = New Com01
            '------------------------------------------------
            '0 or plus   ：正常終了
            '        -1  ：設定失敗(Open時Error)
            '        -999：内部的チェック構文でのError
            '------------------------------------------------
            If clsCom01.SetConnectionString("", PI_udlPath) < 0 Then
                PO_ErrMsg = "ふくろうDBへの接続設定に失敗しました" & vbCrLf &
                        clsCom01.ErrorMessage
                Exit Function
            End If

            '*****************************************************************
            ' オープン
            '*****************************************************************
            '------------------------------------------------
            '0 or plus   ：正常終了
            '        -1  ：事象PGでError
            '        -2  ：Openの失敗
            '            ：ConnectionString設定されていない
            '------------------------------------------------
            If clsCom01.Open() <> 0 Then
                PO_ErrMsg = "ふくろうDBへの接続に失敗しました" & vbCrLf &
                        clsCom01.ErrorMessage
                Return -100
            End If

            '***************************************
            ' 更新用SQL
            '***************************************
            stSQL.Length = 0
            ' The update rewrites the expiry date and the key together and stamps MNT_YMD with the
            ' server time; TRK_YMD is left as it was.
            stSQL.AppendLine("UPDATE C01_TANMATU SET ")
            stSQL.AppendLine(" YUKO_LIMIT_YMD = '" + Replace(PI_yukoLimitYmd, "'", "''") + "' ")
            stSQL.AppendLine(" ,LICENSE_KEY = '" + Replace(PI_NextLicenseKey, "'", "''") + "'")
            stSQL.AppendLine(" ,MNT_YMD = '" + clsCom01.GetSvrTime(False) + "' ")
            stSQL.AppendLine("WHERE  ")
            ' Rows are matched on the old key, so every row holding PI_oldLicenseKey receives the
            ' new key and expiry date.
            stSQL.AppendLine(" LICENSE_KEY = '" + Replace(PI_oldLicenseKey, "'", "''") + "'")

            ' Only a negative RunSql result is treated as failure. Success is reported from the
            ' status alone, without checking how many rows matched.
            If clsCom01.RunSql(stSQL.ToString, 0) < 0 Then
                PO_ErrMsg = "ふくろうの端末マスタの更新に失敗しました"
                Exit Function
            End If

            FK27_Update_C01_TANMATU = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf &
                        sf.GetMethod().ReflectedType.ToString + vbCrLf &
                        sf.GetMethod().Name
        Finally
            '************************************************
            ' クローズ
            '************************************************
            If clsCom01 IsNot Nothing Then
                ' Cleanup mirrors the other routines: errors while closing or disposing are
                ' ignored so they cannot change the returned status.
                Try
                    clsCom01.Close()
                    clsCom01.Dispose()
                    clsCom01 = Nothing
                Catch ex As Exception

                End Try
            End If
        End Try
    End Function


End Module
