' Loads the active license rows for the current database from LICENSE_TABLE, and registers or
' extends license keys there while keeping a separate terminal table in step. ReadLicense should
' run first: it fills m_fkServerName, m_fkDbName and m_fkSelfUserId from the main connection and
' the first license row. Both update functions write those values back into the row they change,
' so afterwards that row matches ReadLicense's WHERE clause. Each public function returns 0 on
' success and -255 otherwise, with the reason in PO_ErrMsg. The two update functions run their
' statements in one transaction, which the Finally block rolls back unless every step succeeded.
Option Strict Off
Option Explicit On

Imports System.Text

Module LicenseService

    ''' <summary>
    ''' Set by ReadLicense from PK_TYPE of the active license row with the earliest USE_FIRST_TIME.
    ''' </summary>
    Public m_pkType As Integer
    ''' <summary>
    ''' Holds one table of the active license rows for this server and database, ordered by
    ''' USE_FIRST_TIME, each with a RISID copied from m_dsTanmatu when its key matches.
    ''' </summary>
    Public m_dsLicense As DataSet
    ''' <summary>
    ''' Terminal rows with LICENSE_KEY and RISID columns; nothing here fills it, so it must be
    ''' loaded before ReadLicense or that call returns an error.
    ''' </summary>
    Public m_dsTanmatu As DataSet
    ''' <summary>
    ''' Passed to the terminal-table calls in both update functions; Main sets it to the MainDB.udl
    ''' path.
    ''' </summary>
    Public m_fkUdlPath As String = ""
    Public m_fkServerName As String = ""
    Public m_fkDbName As String = ""
    ''' <summary>
    ''' Trimmed SELF_USER_ID of the first license row, written back as SELF_USER_ID by both update
    ''' functions.
    ''' </summary>
    Public m_fkSelfUserId As String = ""

    '**********************************************************
    ' 処 理 名：ライセンス情報の読込 
    ' 関 数 名：ReadLicense
    ' 機能詳細： 
    ' 備    考：
    '**********************************************************
    Public Function ReadLicense(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder()
        Dim errStatus As Com01Def.Com01Err
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The connection must succeed before the server and database names are read below.
            If FK27_Connect_AmazonInfo(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            ' These two names scope the query below and are stamped into any row the update
            ' functions change.
            m_fkServerName = FK01.gcnnMain.DBServerNm
            m_fkDbName = FK01.gcnnMain.DatabaseNm

            'DataSetの取得  
            strSQL.Length = 0
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine(" LICENSE_KEY ")
            strSQL.AppendLine(" ,PK_TYPE ")
            strSQL.AppendLine(" ,START_YMD ")
            strSQL.AppendLine(" ,YUKO_LIMIT_YMD ")
            strSQL.AppendLine(" ,SELF_USER_ID ")
            ' Empty placeholder column so the loop below can store each row's RISID in memory
            ' without a second query.
            strSQL.AppendLine(" ,'' AS RISID ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" LICENSE_TABLE ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" SELF_DB_SERVER = '" & ToSqlText(m_fkServerName) & "' ")
            strSQL.AppendLine(" AND SELF_DB_NAME = '" & ToSqlText(m_fkDbName) & "'")
            ' SIYO_KBN = 1 keeps only keys in use; Kousin_ExtendLicence sets a replaced key to 0,
            ' which drops it from this result.
            strSQL.AppendLine(" AND SIYO_KBN = 1 ")
            strSQL.AppendLine("ORDER BY USE_FIRST_TIME ")

            m_dsLicense = New DataSet
            errStatus = gcnnAmazon.ExecuteAdapter(strSQL.ToString(), m_dsLicense, "")
            ' Any status other than 0 or Inv is a read failure; Inv gets its own no-license
            ' message.
            If errStatus <> 0 And
               errStatus <> Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "ライセンスの取得に失敗しました"
                Exit Try
            ElseIf errStatus = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "ライセンス情報がありません"
                Exit Try
            End If
            ' Row 0 is the earliest by USE_FIRST_TIME because of the ORDER BY, so its type and
            ' user ID stand for the whole set.
            m_pkType = m_dsLicense.Tables(0).Rows(0)("PK_TYPE")
            m_fkSelfUserId = CStr(m_dsLicense.Tables(0).Rows(0)("SELF_USER_ID")).Trim()

            ' Checked after the license fields are set, so m_pkType and m_fkSelfUserId keep their
            ' new values even when this returns an error.
            If m_dsTanmatu Is Nothing = True Then
                PO_ErrMsg = "ふくろう販売の端末マスタが取得されていません"
                Exit Try
            End If

            For intRowIndex As Integer = 0 To m_dsLicense.Tables(0).Rows.Count - 1
                Dim wkKey As String
                Dim aryTanmatu() As DataRow
                wkKey = CStr(m_dsLicense.Tables(0).Rows(intRowIndex)("LICENSE_KEY")).Trim()
                ' The key is quote-escaped because DataTable.Select filters also use single-quoted
                ' literals; only the first matching terminal row supplies RISID, and keys with no
                ' match keep the empty RISID.
                aryTanmatu = m_dsTanmatu.Tables(0).Select("LICENSE_KEY = '" & ToSqlText(wkKey) & "'")
                If aryTanmatu Is Nothing = False AndAlso aryTanmatu.Length <> 0 Then
                    m_dsLicense.Tables(0).Rows(intRowIndex)("RISID") = CStr(aryTanmatu(0)("RISID")).Trim()
                End If
            Next

            ret = 0
        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message ends with its
            ' declaring type and name.
            Dim sf = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return ret
    End Function

    '**********************************************************
    ' 処 理 名：ライセンス更新(自動) 
    ' 関 数 名：Kousin_AddLicence
    ' 機能詳細：
    ' 備    考： 
    '**********************************************************
    Public Structure typLicence_add
        ''' <summary>
        ''' Values for one key being registered; call Initialize before filling, since the
        ''' validations call Trim on every field and a default structure holds Nothing strings.
        ''' </summary>
        Dim key_add As String 'LICENSE_KEY
        Dim startYmd As String 'START_YMD
        Dim yukoLimitYmd As String ' YUKO_LIMIT_YMD

        Public Sub Initialize()
            key_add = ""
            startYmd = ""
            yukoLimitYmd = ""
        End Sub
    End Structure
    Public m_usrKeyAdd As typLicence_add
    ''' <summary>
    ''' Registers key_add to this database: it checks that the key and both dates are non-blank,
    ''' opens a transaction, updates the key's LICENSE_TABLE row, inserts the matching terminal
    ''' record, then commits.
    ''' </summary>
    Public Function Kousin_AddLicence(ByRef PI_addLicense As typLicence_add,
                                     ByRef PO_ErrMsg As String) As Integer

        Dim isOpendTran As Boolean
        Dim ds As DataSet = Nothing
        Dim strSQL As New StringBuilder()
        Dim intCnt As Integer
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            If PI_addLicense.key_add.Trim() = "" Then
                PO_ErrMsg = "システムエラー：　追加するライセンスキーが設定されていません"
                Exit Try
            End If

            If PI_addLicense.startYmd.Trim() = "" Then
                PO_ErrMsg = "システムエラー：　ライセンスの利用開始日が設定されていません"
                Exit Try
            End If

            If PI_addLicense.yukoLimitYmd.Trim() = "" Then
                PO_ErrMsg = "システムエラー：　ライセンスの有効期限が設定されていません"
                Exit Try
            End If

            ' Any nonzero result is a failure; isOpendTran is set only after success, so Finally
            ' never rolls back a transaction that was not opened.
            If gcnnAmazon.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            isOpendTran = True

            'ライセンスキー情報の更新
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE LICENSE_TABLE SET ")
            strSQL.AppendLine(" START_YMD = '" & ToSqlText(PI_addLicense.startYmd) & "', ")
            strSQL.AppendLine(" YUKO_LIMIT_YMD = '" & ToSqlText(PI_addLicense.yukoLimitYmd) & "', ")
            strSQL.AppendLine(" SELF_DB_SERVER = '" & ToSqlText(m_fkServerName) & "', ")
            strSQL.AppendLine(" SELF_DB_NAME = '" & ToSqlText(m_fkDbName) & "', ")
            strSQL.AppendLine(" SELF_USER_ID = '" & ToSqlText(m_fkSelfUserId) & "', ")
            ' USE_FIRST_TIME becomes the current server time, and ReadLicense orders its rows by
            ' this column.
            strSQL.AppendLine(" USE_FIRST_TIME = '" & gcnnAmazon.GetSvrTime(False) & "', ")
            strSQL.AppendLine(" MNT_YMD = '" & gcnnAmazon.GetSvrTime(False) & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" LICENSE_KEY = '" & ToSqlText(PI_addLicense.key_add) & "' ")

            If gcnnAmazon.RunSql(strSQL.ToString(), intCnt) < 0 Then
                PO_ErrMsg = "ライセンスキー情報の更新に失敗しました"
                Exit Try
            Else
                ' Exactly one row must change; 0 means the key is not in LICENSE_TABLE, and any
                ' other count also leaves ret at -255 so Finally rolls back.
                If intCnt <> 1 Then
                    PO_ErrMsg = "ライセンスキー情報の更新に失敗しました"
                    Exit Try
                End If
            End If

            'TBC1のINSERT
            If FK27_Insert_C01_TANMATU(m_fkUdlPath, PI_addLicense.key_add, PI_addLicense.yukoLimitYmd, m_fkSelfUserId, PO_ErrMsg) < 0 Then
                ' The terminal call writes its own message into PO_ErrMsg, so none is set here.
                Exit Try
            End If

            '----------------------------------------
            ' トランザクション終了（Ｃｏｍｍｉｔ）
            '----------------------------------------
            gcnnAmazon.Commit()
            ' Reached only when Commit returns without throwing; if it throws, isOpendTran stays
            ' True and ret stays -255, so Finally still rolls back.
            isOpendTran = False
            ret = 0

        Catch ex As Exception
            'トランザクション処理が開始されていればロールバックする。
            Dim sf = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Covers every Exit Try path above as well as exceptions, since all of them leave ret
            ' at -255.
            If ret <> 0 And isOpendTran = True Then
                gcnnAmazon.RollBack()
                isOpendTran = False
            End If

            If ds Is Nothing = False Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
        Return ret
    End Function

    '**********************************************************
    ' 処 理 名：ライセンス延長 
    ' 関 数 名：Kousin_ExtendLicence
    ' 機能詳細：
    ' 備    考： 
    '**********************************************************
    Public Structure typLicence_extend
        ''' <summary>
        ''' Inputs for moving one license onto a new key; Initialize before filling, as every field
        ''' except LicenseId is checked with Trim.
        ''' </summary>
        Dim LicenseId As String
        Dim key_old As String 'LICENSE_KEY
        Dim yukoLimitYmd_old As String ' YUKO_LIMIT_YMD
        Dim startYmd_old As String ' START_YMD
        Dim key_next As String 'LICENSE_KEY 
        Dim startYmd_extend As String 'START_YMD_EXTEND
        Dim yukoLimitYmd As String ' YUKO_LIMIT_YMD

        Public Sub Initialize()
            LicenseId = ""
            key_old = ""
            yukoLimitYmd_old = ""
            startYmd_old = ""
            key_next = ""
            startYmd_extend = ""
            yukoLimitYmd = ""
        End Sub
    End Structure
    Public m_usrKeyExtend As typLicence_extend
    ''' <summary>
    ''' Moves a license from key_old to key_next in one transaction. The new key's row takes the old
    ''' start date, the extension start date, the new limit and a link back to key_old. The old
    ''' key's row is then set to SIYO_KBN = 0, and finally the terminal record is switched from the
    ''' old key to the new one.
    ''' </summary>
    Public Function Kousin_ExtendLicence(ByRef PI_nextLicense As typLicence_extend,
                                     ByRef PO_ErrMsg As String) As Integer

        Dim isOpendTran As Boolean
        Dim ds As DataSet = Nothing
        Dim strSQL As New StringBuilder()
        Dim intCnt As Integer
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            If PI_nextLicense.startYmd_old.Trim() = "" Then
                PO_ErrMsg = "システムエラー：　旧ライセンスの利用開始日が設定されていません"
                Exit Try
            End If

            If PI_nextLicense.startYmd_extend.Trim() = "" Then
                PO_ErrMsg = "システムエラー：　延長するライセンスキーの利用開始日が設定されていません"
                Exit Try
            End If

            If PI_nextLicense.yukoLimitYmd.Trim() = "" Then
                PO_ErrMsg = "システムエラー：　ライセンスの有効期限が設定されていません"
                Exit Try
            End If

            If PI_nextLicense.key_old.Trim() = "" Then
                PO_ErrMsg = "システムエラー：　'旧ライセンスキーが設定されていません"
                Exit Try
            End If

            If PI_nextLicense.key_next.Trim() = "" Then
                PO_ErrMsg = "システムエラー：　'新ライセンスキーが設定されていません"
                Exit Try
            End If

            If gcnnAmazon.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            isOpendTran = True

            'ライセンスキー情報の更新
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE LICENSE_TABLE SET ")
            ' START_YMD carries over the old key's start date, while START_YMD_EXTEND records when
            ' the extension begins.
            strSQL.AppendLine(" START_YMD = '" & ToSqlText(PI_nextLicense.startYmd_old) & "', ")
            strSQL.AppendLine(" START_YMD_EXTEND = '" & ToSqlText(PI_nextLicense.startYmd_extend) & "', ")
            strSQL.AppendLine(" YUKO_LIMIT_YMD = '" & ToSqlText(PI_nextLicense.yukoLimitYmd) & "', ")
            strSQL.AppendLine(" SELF_DB_SERVER = '" & ToSqlText(m_fkServerName) & "', ")
            strSQL.AppendLine(" SELF_DB_NAME = '" & ToSqlText(m_fkDbName) & "', ")
            strSQL.AppendLine(" SELF_USER_ID = '" & ToSqlText(m_fkSelfUserId) & "', ")
            strSQL.AppendLine(" USE_FIRST_TIME = '" & gcnnAmazon.GetSvrTime(False) & "', ")
            strSQL.AppendLine(" LICENSE_KEY_OLD = '" & ToSqlText(PI_nextLicense.key_old) & "', ")
            strSQL.AppendLine(" MNT_YMD = '" & gcnnAmazon.GetSvrTime(False) & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" LICENSE_KEY = '" & ToSqlText(PI_nextLicense.key_next) & "' ")

            If gcnnAmazon.RunSql(strSQL.ToString(), intCnt) < 0 Then
                PO_ErrMsg = "ライセンスキー情報の更新に失敗しました"
                Exit Try
            Else
                ' As with the first update, a count other than 1 aborts and rolls back.
                If intCnt <> 1 Then
                    PO_ErrMsg = "ライセンスキー情報の更新に失敗しました"
                    Exit Try
                End If
            End If

            '前のライセンスキー情報を利用しない
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE LICENSE_TABLE SET ")
            ' Once this commits, SIYO_KBN = 0 removes the old key from ReadLicense's result.
            strSQL.AppendLine(" SIYO_KBN = 0, ")
            strSQL.AppendLine(" MNT_YMD = '" & gcnnAmazon.GetSvrTime(False) & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" LICENSE_KEY = '" & ToSqlText(PI_nextLicense.key_old) & "' ")

            If gcnnAmazon.RunSql(strSQL.ToString(), intCnt) < 0 Then
                PO_ErrMsg = "旧ライセンスの更新に失敗しました"
                Exit Try
            Else
                ' A missing old key fails here and also rolls back the new key's update made
                ' above.
                If intCnt <> 1 Then
                    PO_ErrMsg = "旧ライセンスの更新に失敗しました"
                    Exit Try
                End If
            End If


            'ライセンスキー情報の更新
            'TBC1のUPDATE
            If FK27_Update_C01_TANMATU(m_fkUdlPath, PI_nextLicense.key_next, PI_nextLicense.yukoLimitYmd, PI_nextLicense.key_old, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '----------------------------------------
            ' トランザクション終了（Ｃｏｍｍｉｔ）
            '----------------------------------------
            gcnnAmazon.Commit()
            isOpendTran = False
            ret = 0

        Catch ex As Exception
            'トランザクション処理が開始されていればロールバックする。
            Dim sf = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ret <> 0 And isOpendTran = True Then
                gcnnAmazon.RollBack()
                isOpendTran = False
            End If

            If ds Is Nothing = False Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
        Return ret
    End Function

    'SQL文字列リテラル用に単一引用符をエスケープする
    Private Function ToSqlText(ByVal value As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal; for example
        ' ab'c becomes ab''c.
        Return Replace(value, "'", "''")
    End Function

End Module
