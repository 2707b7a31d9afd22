' Runs first-time setup on a PC and ends by writing a UDL connection file at PI_udlPath. The user
' first says whether the product is already used on another PC. If yes, the entered user ID is
' looked up in LICENSE_TABLE and the UDL points at that user's database. If no, an entered license
' key is checked, a free SELF_DATABASE row is claimed inside a transaction, the license is stamped
' with start and limit dates, and the UDL and a terminal record are written; then up to six more
' keys may be added, each in its own transaction. All queries go through the shared gcnnAmazon
' connection (also passed in as PI_cnnAmazon), and a Finally block rolls it back whenever a result
' is negative. The functions return 0 on success, a negative value on failure or cancel, and some
' return 15 (not found) or 30 (already registered).
Option Strict On
Option Explicit On


Imports System.IO
Imports System.Text

Module MDL_Menu_002_Self

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''      ふくろうself設定初期処理 </summary>
    ''' <param name="PI_udlPath">(INPUT)  udlPath </param>
    ''' <param name="PO_ErrMsg">  (OUTPUT) エラー時エラーメッセージ </param>
    ''' <returns>   0    : 正常
    '''             0以外: エラー </returns>
    ''' -----------------------------------------------------------------------------
    Public Function InitSetitting_FukurouSelf(ByRef PI_udlPath As String,
                                              ByRef PO_ErrMsg As String) As Integer
        ' Starting at -255 means every Exit Try that sets no code counts as a failure, so the
        ' Finally block rolls back and deletes the UDL.
        Dim iRtn As Integer = -255

        Dim iFnc As Integer
        Dim ds As New DataSet
        Try

            PO_ErrMsg = ""

            ' A blank path exits with -255; the Finally block still rolls back, but it skips the
            ' file delete because there is no path to delete.
            If PI_udlPath.Trim = "" Then
                PO_ErrMsg = "接続情報のファイルパスが指定されていません"
                Exit Try
            End If

            ' Prepares gcnnAmazon before any query below; on a negative result the message comes
            ' from this call and the result stays -255.
            iFnc = FK27_Connect_AmazonInfo(PO_ErrMsg)
            If iFnc < 0 Then
                Exit Try
            End If

            Dim selResult As DialogResult
            ' Yes means a second or later PC and takes the user ID path. No means the first PC and
            ' takes the license key path. Cancel, or closing the box, returns -100 before any
            ' database work.
            selResult = MessageBox.Show("貴社では他PCでふくろう販売をすでに使用していますか？" & vbCrLf & vbCrLf _
            & "すでに使用している（２台目以降のインストール）場合は「はい」をクリックして、次の画面でユーザIDを入力してください。" & vbCrLf & vbCrLf _
            & "まだ使用していない（１台目のインストール）場合は「いいえ」をクリックして、次の画面でライセンスキーを入力してください。", "起動確認", _
             MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If Not (selResult = DialogResult.Yes OrElse selResult = DialogResult.No) Then
                iRtn = -100
                Exit Try
            End If

            If selResult = DialogResult.Yes Then
                ' Any non-zero result collapses to -100: a blank or cancelled input (-100), an
                ' unknown ID (15) or a query failure (-255). The callee's message is kept in
                ' PO_ErrMsg.
                iFnc = Kakunin_SelfUserID(gcnnAmazon, ds, PO_ErrMsg)
                If iFnc <> 0 Then
                    iRtn = -100
                    Exit Try
                End If

                ' Only the first matching row is used. Its server and database names go straight
                ' into the UDL, and nothing in LICENSE_TABLE is changed on this path.
                iFnc = MakeUDLFile(PI_udlPath, CStr(ds.Tables(0).Rows(0).Item("SELF_DB_SERVER")).Trim, CStr(ds.Tables(0).Rows(0).Item("SELF_DB_NAME")).Trim, PO_ErrMsg)
                If iFnc < 0 Then
                    Exit Try
                End If
                ' Jumps past the additional-key prompts and the user ID notice, because this user
                ' already has an ID from another PC.
                GoTo SUCCESS

            End If

            ' Start_License begins and commits its own transaction. Any negative result becomes
            ' -100 here, so the Finally block rolls back and removes any UDL already written.
            iFnc = Start_License(PI_udlPath, gcnnAmazon, ds, PO_ErrMsg)
            If iFnc < 0 Then
                iRtn = -100
                Exit Try
            Else
                ' 30 means the key was already registered. Start_License has already written the
                ' UDL from that key's row, so setup ends as a success with no extra keys and no
                ' notice.
                If iFnc = 30 Then
                    iRtn = 0
                    Exit Try
                End If
            End If

            ' Row 0 of ds is the first license row as changed in memory by Start_License, so every
            ' added key inherits the same SELF_DB_SERVER, SELF_DB_NAME and SELF_USER_ID.
            iFnc = AddOther_License(PI_udlPath, ds.Tables(0).Rows(0), gcnnAmazon, PO_ErrMsg)
            If iFnc < 0 Then
                ' A failure while adding keys is only shown as a warning and cleared. The first
                ' license is already committed, so setup still reaches iRtn = 0.
                MessageBox.Show(PO_ErrMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                PO_ErrMsg = ""

            End If

            Dim strMsg As New StringBuilder With {
                .Length = 0
            }
            ' The ID shown is the selfUserId that Start_License wrote into the row, the same ID a
            ' second PC must enter on the Yes path.
            strMsg.AppendLine("ユーザID [ " & CStr(ds.Tables(0).Rows(0).Item("SELF_USER_ID")).Trim & " ] でデータが登録されました。")
            strMsg.AppendLine("")
            strMsg.AppendLine("別のPCにインストールする場合は、最初のメッセージで「はい」を選択してユーザIDを入力してください")
            strMsg.AppendLine("")
            strMsg.AppendLine("ユーザIDはメインメニューのタイトルバー、またはライセンス登録画面で確認できます")
            strMsg.AppendLine("")
            strMsg.AppendLine("ライセンスを追加する場合は、メインメニューの上部メニュー　「その他」→「ライセンス追加・延長」から登録してください")

            MessageBox.Show(strMsg.ToString(), "ユーザIDのお知らせ", MessageBoxButtons.OK, MessageBoxIcon.Information)

SUCCESS:
            ' The Yes path reaches this through GoTo and the No path falls through to it; both end
            ' up returning 0.
            iRtn = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with its
            ' declaring type and method name. Every Catch in this module uses the same pattern.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' A negative result covers the -255 default, the -100 cancels and failures, and
            ' exceptions, since a Catch leaves iRtn at -255.
            If iRtn < 0 Then
                '==========================================
                ' ロールバック処理
                '==========================================
                gcnnAmazon.RollBack()

                If PI_udlPath.Trim <> "" Then
                    Try
                        ' Removes a UDL written before a later step failed, so no file is left
                        ' pointing at an unclaimed database. File.Delete does not throw for a
                        ' missing file, and any other error is swallowed so the original result is
                        ' kept.
                        System.IO.File.Delete(PI_udlPath)
                    Catch ex As Exception

                    End Try
                End If
            End If
        End Try

        Return iRtn

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''      入力されたユーザIDの確認 </summary>
    ''' <param name="PI_cnnAmazon">(INPUT)Amazon接続ｸﾗｽ </param>
    ''' <param name="PO_ds">(OUTPUT)LICENSE取得情報</param>
    ''' <param name="PO_ErrMsg">  (OUTPUT) エラー時エラーメッセージ </param>
    ''' <returns>   0    : 正常
    '''            15    : データなし
    '''             0以外: エラー </returns>
    ''' -----------------------------------------------------------------------------
    Private Function Kakunin_SelfUserID(ByRef PI_cnnAmazon As Com01,
                                        ByRef PO_ds As DataSet,
                                        ByRef PO_ErrMsg As String) As Integer
        ' Returns -100 for a blank or cancelled input, -255 if the query fails, 15 if no row
        ' matches, and 0 with PO_ds filled.
        Dim m_exeSQL As New StringBuilder
        Dim strMsg As New StringBuilder


        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            strMsg.Length = 0
            strMsg.AppendLine("ユーザIDを入力してください")
            strMsg.AppendLine("ユーザIDはすでにインストールしているPCで確認できます（ふくろう販売のメインメニュー、またはライセンス登録画面）")

            ' InputBox returns an empty string on Cancel, so cancelling and entering nothing both
            ' give -100 with an empty message.
            Dim inputID As String = InputBox(strMsg.ToString, "ユーザIDの入力")
            inputID = inputID.Trim()
            If inputID = "" Then
                iRtn = -100
                Exit Try
            End If

            '==========================================
            ' SELECT文生成
            '==========================================
            m_exeSQL.Length = 0
            m_exeSQL.AppendLine("SELECT ")
            m_exeSQL.AppendLine(" LICENSE_KEY ")
            m_exeSQL.AppendLine(" , PK_TYPE ")
            m_exeSQL.AppendLine(" , USABLE_MONTHS ")
            m_exeSQL.AppendLine(" , START_YMD ")
            m_exeSQL.AppendLine(" , YUKO_LIMIT_YMD ")
            m_exeSQL.AppendLine(" , SELF_DB_SERVER ")
            m_exeSQL.AppendLine(" , SELF_DB_NAME ")
            m_exeSQL.AppendLine(" , SELF_USER_ID ")
            m_exeSQL.AppendLine("FROM ")
            m_exeSQL.AppendLine(" LICENSE_TABLE ")
            m_exeSQL.AppendLine("WHERE ")
            ' Single quotes are doubled so the ID stays inside the string literal. Only rows with
            ' SIYO_KBN 1 can match.
            m_exeSQL.AppendLine(" SELF_USER_ID = '" & Replace(inputID, "'", "''") & "' ")
            m_exeSQL.AppendLine(" AND SIYO_KBN = 1 ")

            ' ExecuteAdapter fills PO_ds. A negative result exits with -255 and this message.
            If PI_cnnAmazon.ExecuteAdapter(m_exeSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "ユーザIDのチェックに失敗しました"
                Exit Try
            End If

            ' 15 carries a message asking the user to restart and enter the correct ID; the caller
            ' turns it into -100.
            If PO_ds.Tables(0).Rows.Count = 0 Then
                PO_ErrMsg = "入力されたユーザIDを確認できませんでした"
                PO_ErrMsg = PO_ErrMsg & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "ふくろう販売を再度起動して、正しいユーザIDを入力してください"
                iRtn = 15
                Exit Try
            End If

            iRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

        Return iRtn

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''      入力されたライセンスキーの確認 </summary>
    ''' <param name="PI_cnnAmazon">(INPUT)Amazon接続ｸﾗｽ </param>
    ''' <param name="PO_ds">(OUTPUT)LICENSE取得情報</param>
    ''' <param name="PO_ErrMsg">  (OUTPUT) エラー時エラーメッセージ </param>
    ''' <returns>   0    : 正常
    '''            15    : データなし
    '''            30    : 登録済み
    '''             0以外: エラー </returns>
    ''' -----------------------------------------------------------------------------
    Private Function Kakunin_LicenseKey(ByRef PI_cnnAmazon As Com01,
                                        ByRef PO_ds As DataSet,
                                        ByRef PO_ErrMsg As String) As Integer
        Dim iFnc As Integer
        Dim strMsg As New StringBuilder
        Dim iRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            strMsg.Length = 0
            strMsg.AppendLine("このPCは１台目のインストールでよろしいですか？")
            strMsg.AppendLine("１台目の場合はライセンスキーを入力してください")
            strMsg.AppendLine("")
            strMsg.AppendLine("２台目以降のインストールの場合はキャンセルしてください")

            ' Cancel or blank input gives -100. The prompt tells second-PC installs to cancel
            ' here, which ends setup through Start_License and the caller.
            Dim strLicenseKey As String = InputBox(strMsg.ToString, "ライセンスキーの入力")
            strLicenseKey = strLicenseKey.Trim()
            If strLicenseKey = "" Then
                iRtn = -100
                Exit Try
            End If

            '===========================================
            ' ライセンスキーの使用可能チェック
            '===========================================
            iFnc = FK27_CheckLicenseKey_CanUse(strLicenseKey, -1, 0, PO_ErrMsg, PO_ds)
            If iFnc < 0 Then
                Exit Try
            End If

            If iFnc = 15 Then
                PO_ErrMsg = "入力されたライセンスキーを確認できませんでした"
                PO_ErrMsg = PO_ErrMsg & vbCrLf
                PO_ErrMsg = PO_ErrMsg & "ふくろう販売を再度起動して、正しいライセンスキーを入力してください"
                iRtn = 15
                Exit Try
            ElseIf iFnc = 30 Then
                iRtn = 30
                Exit Try
            End If

            iRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

        Return iRtn

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''      初回起動 </summary>
    ''' <param name="PI_udlPath">     (INPUT)  udlPath </param>
    ''' <param name="PI_cnnAmazon">   (INPUT)Amazon接続ｸﾗｽ </param>
    ''' <param name="PO_dsLicense">   (OUTPUT) ライセンス情報 </param>
    ''' <param name="PO_ErrMsg">      (OUTPUT) エラー時エラーメッセージ </param>
    ''' <returns>     0   : 成功
    '''              30   : データあり(是正処理をさせる)
    '''             0以外 : エラー 
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Private Function Start_License(ByRef PI_udlPath As String, ByRef PI_cnnAmazon As Com01, ByRef PO_dsLicense As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 after committing a newly claimed database, 30 when the key was already
        ' registered and the UDL was written from its existing row, or a negative value. On a
        ' negative value the caller rolls back.
        Dim iFnc As Integer
        Dim sysYmd As String
        Dim sysLimitYmd As String

        Dim SelfServerNm As String = ""
        Dim selfDbNm As String = ""
        Dim selfUserId As String = ""

        Dim iRtn As Integer = -255
        Try

            PO_ErrMsg = ""

            '==========================================
            ' BeginTran
            '==========================================
            If gcnnAmazon.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            '-----------------------------------------
            ' ライセンスキーの入力取得
            '-----------------------------------------
            iFnc = Kakunin_LicenseKey(gcnnAmazon, PO_dsLicense, PO_ErrMsg)
            ' Both a cancelled key and an unknown key (15) become -100.
            If iFnc < 0 Then
                iRtn = -100
                Exit Try
            ElseIf iFnc = 15 Then
                iRtn = -100
                Exit Try
            ElseIf iFnc = 30 Then
                ' For a registered key, the connection comes from the server and database already
                ' stored on that license row, and no table is updated.
                iFnc = MakeUDLFile(PI_udlPath, CStr(PO_dsLicense.Tables(0).Rows(0).Item("SELF_DB_SERVER")).Trim, CStr(PO_dsLicense.Tables(0).Rows(0).Item("SELF_DB_NAME")).Trim, PO_ErrMsg)
                If iFnc < 0 Then
                    Exit Try
                End If

                iRtn = 30
                Exit Try
            End If

            Dim drLic As DataRow = PO_dsLicense.Tables(0).Rows(0)
            Dim strLicenseKey As String = CStr(drLic.Item("LICENSE_KEY")).Trim

            ' PK_TYPE from the license picks which pool of free databases to draw from.
            iFnc = GetFukurouSelfDB_New(CInt(drLic.Item("PK_TYPE")), PI_cnnAmazon, SelfServerNm, selfDbNm, selfUserId, PO_ErrMsg)
            If iFnc <> 0 Then
                iRtn = -100
                Exit Try
            End If

            '-----------------------------------------
            ' 取得した使用可能期間を使用して
            ' 最初のキーのデータをセットする
            '-----------------------------------------
            Dim dtStart As Date = PI_cnnAmazon.Get_JaoanStandartTime
            sysYmd = dtStart.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Dim dtLimit As Date = dtStart.AddMonths(CInt(drLic.Item("USABLE_MONTHS")))
            '使用期限終了日
            dtLimit = dtLimit.AddDays(-1)
            sysLimitYmd = dtLimit.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            '-----------------------------------------
            ' LICENSE_TABLEのdrLicを更新する
            '-----------------------------------------
            drLic.Item("START_YMD") = sysYmd
            drLic.Item("YUKO_LIMIT_YMD") = sysLimitYmd
            drLic.Item("SELF_DB_SERVER") = SelfServerNm
            drLic.Item("SELF_DB_NAME") = selfDbNm
            drLic.Item("SELF_USER_ID") = selfUserId

            ' Order matters: license row, then claiming the database row, then UDL, then terminal
            ' insert. Any failure exits with -255 and its message, so the caller discards all of
            ' these.
            iFnc = UpdateAmazon_LicenseTable(drLic, PI_cnnAmazon, PO_ErrMsg)
            If iFnc <> 0 Then
                Exit Try
            End If

            ' Claims the chosen database by writing this key into its empty LICENSE_KEY, so the
            ' next GetFukurouSelfDB_New no longer sees the row.
            iFnc = UpdateAmazon_SelfDatabase(strLicenseKey, SelfServerNm, selfDbNm, PI_cnnAmazon, PO_ErrMsg)
            If iFnc <> 0 Then
                Exit Try
            End If

            '----------------------------------
            ' UDLファイル作成
            '----------------------------------
            iFnc = MakeUDLFile(PI_udlPath, SelfServerNm, selfDbNm, PO_ErrMsg)
            If iFnc < 0 Then
                Exit Try
            End If

            '----------------------------------
            ' C01_TANMATSUテーブルINSERT
            '----------------------------------
            iFnc = FK27_Insert_C01_TANMATU(PI_udlPath, strLicenseKey, sysLimitYmd, selfUserId, PO_ErrMsg)
            If iFnc < 0 Then
                Exit Try
            End If

            '==========================================
            ' コミット処理
            '==========================================
            gcnnAmazon.Commit()

            iRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' Picks one unassigned database for a package type. The outputs are cleared first, so on any
    ''' failure they are empty strings.
    ''' </summary>
    Private Function GetFukurouSelfDB_New(PI_PkType As Integer,
                                          ByRef PI_cnnAmazon As Com01,
                                          ByRef PO_selfServerNm As String,
                                          ByRef PO_selfDbNm As String,
                                          ByRef PO_selfUserId As String,
                                          ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255
        Dim ds As DataSet
        Dim selectSQL As New StringBuilder

        Try
            PO_ErrMsg = ""
            PO_selfServerNm = ""
            PO_selfDbNm = ""
            PO_selfUserId = ""

            '============================================
            ' 使用可能なDBの取得
            ' 利用区分が１（可能）で　プラットフォームが一致する
            '============================================
            selectSQL.Length = 0
            selectSQL.AppendLine("SELECT ")
            selectSQL.AppendLine(" RENBAN ")
            selectSQL.AppendLine(" ,SELF_DB_SERVER ")
            selectSQL.AppendLine(" ,SELF_DB_NAME ")
            selectSQL.AppendLine(" ,SELF_USER_ID ")
            selectSQL.AppendLine("FROM ")
            ' UPDLOCK holds update locks on the rows read until the surrounding Start_License
            ' transaction ends. Two setups running at once therefore cannot both take the same row
            ' before UpdateAmazon_SelfDatabase claims it.
            selectSQL.AppendLine(" SELF_DATABASE AS dbTbl WITH(UPDLOCK)")
            selectSQL.AppendLine("WHERE ")
            ' An empty LICENSE_KEY marks a database that no license has claimed yet.
            selectSQL.AppendLine(" LICENSE_KEY = '' ")
            ' PI_PkType is an Integer, so it is concatenated without quoting.
            selectSQL.AppendLine(" AND PK_TYPE = " & PI_PkType & " ")
            selectSQL.AppendLine(" AND SIYO_KBN = 1 ")

            ds = New DataSet
            If PI_cnnAmazon.ExecuteAdapter(selectSQL.ToString(), ds, "") < 0 Then
                PO_ErrMsg = "使用可能なデータベースの取得に失敗しました"
                Exit Try
            End If

            ' An empty pool returns -255 with a message; Start_License then returns -100.
            If ds.Tables(0).Rows.Count = 0 Then
                PO_ErrMsg = "使用可能なデータベースがありません"
                Exit Try
            End If

            ' Takes the first row returned. With no ORDER BY, which of several free rows comes
            ' first is up to the server.
            PO_selfServerNm = CStr(ds.Tables(0).Rows(0).Item("SELF_DB_SERVER")).Trim
            PO_selfDbNm = CStr(ds.Tables(0).Rows(0).Item("SELF_DB_NAME")).Trim
            PO_selfUserId = CStr(ds.Tables(0).Rows(0).Item("SELF_USER_ID")).Trim

            iRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

        Return iRtn

    End Function

    ''' <summary>
    ''' Writes the in-memory START_YMD, YUKO_LIMIT_YMD and SELF_* values of the row back to
    ''' LICENSE_TABLE by LICENSE_KEY. It succeeds only when exactly one row changes.
    ''' </summary>
    Private Function UpdateAmazon_LicenseTable(ByRef PI_drLicense As DataRow, ByRef PI_cnnAmazon As Com01, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255
        Dim updateSQL As New StringBuilder
        Dim rtnCnt As Integer = 0

        Try

            PO_ErrMsg = ""

            updateSQL.Length = 0
            updateSQL.AppendLine("UPDATE LICENSE_TABLE SET ")
            updateSQL.AppendLine(" START_YMD = '" & Replace(CStr(PI_drLicense.Item("START_YMD")).Trim, "'", "''") & "', ")
            updateSQL.AppendLine(" YUKO_LIMIT_YMD = '" & Replace(CStr(PI_drLicense.Item("YUKO_LIMIT_YMD")).Trim, "'", "''") & "', ")
            updateSQL.AppendLine(" SELF_DB_SERVER = '" & Replace(CStr(PI_drLicense.Item("SELF_DB_SERVER")).Trim, "'", "''") & "', ")
            updateSQL.AppendLine(" SELF_DB_NAME = '" & Replace(CStr(PI_drLicense.Item("SELF_DB_NAME")).Trim, "'", "''") & "', ")
            updateSQL.AppendLine(" SELF_USER_ID = '" & Replace(CStr(PI_drLicense.Item("SELF_USER_ID")).Trim, "'", "''") & "', ")
            ' USE_FIRST_TIME and MNT_YMD both take server time rather than the PC clock.
            updateSQL.AppendLine(" USE_FIRST_TIME = '" & gcnnAmazon.GetSvrTime(False) & "', ")
            updateSQL.AppendLine(" MNT_YMD = '" & PI_cnnAmazon.GetSvrTime(False) & "' ")
            updateSQL.AppendLine("WHERE ")
            updateSQL.AppendLine(" LICENSE_KEY = '" & Replace(CStr(PI_drLicense.Item("LICENSE_KEY")).Trim, "'", "''") & "' ")

            If PI_cnnAmazon.RunSql(updateSQL.ToString(), rtnCnt) < 0 Then
                PO_ErrMsg = "ライセンスキー情報の更新に失敗しました"
                Exit Try
            End If

            ' 0 rows means the key's row was not found, and more than 1 means the key is not
            ' unique; both are failures.
            If rtnCnt <> 1 Then
                PO_ErrMsg = "ライセンスキー情報の更新に失敗しました"
                Exit Try
            End If

            iRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return iRtn
    End Function

    ''' <summary>
    ''' Marks the database row chosen for this license key as taken. The update applies only while
    ''' the row is still unassigned.
    ''' </summary>
    Private Function UpdateAmazon_SelfDatabase(PI_LicenseKey As String, PI_selfServerNm As String, PI_selfDbNm As String, ByRef PI_cnnAmazon As Com01, ByRef PO_ErrMsg As String) As Integer
        Dim iRtn As Integer = -255
        Dim updateSQL As New StringBuilder
        Dim rtnCnt As Integer = 0

        Try

            PO_ErrMsg = ""

            updateSQL.Length = 0
            updateSQL.AppendLine("UPDATE SELF_DATABASE SET ")
            updateSQL.AppendLine(" LICENSE_KEY = '" & Replace(PI_LicenseKey, "'", "''") & "', ")
            updateSQL.AppendLine(" MNT_YMD = '" & PI_cnnAmazon.GetSvrTime(False) & "' ")
            updateSQL.AppendLine("WHERE ")
            ' The empty-key guard makes the claim fail, instead of overwriting, if another license
            ' already took this server and database.
            updateSQL.AppendLine(" LICENSE_KEY = '' ")
            updateSQL.AppendLine(" AND SELF_DB_SERVER = '" & Replace(PI_selfServerNm, "'", "''") & "' ")
            updateSQL.AppendLine(" AND SELF_DB_NAME = '" & Replace(PI_selfDbNm, "'", "''") & "' ")
            rtnCnt = 0
            If PI_cnnAmazon.RunSql(updateSQL.ToString(), rtnCnt) < 0 Then
                PO_ErrMsg = "ふくろうSelf用DBのライセンスキー設定に失敗しました"
                Exit Try
            End If

            ' 0 rows means the pair is already claimed or missing. More than 1 means several free
            ' rows share the pair. Both return -255.
            If rtnCnt <> 1 Then
                PO_ErrMsg = "ふくろうSelf用DBのライセンスキー設定に失敗しました"
                Exit Try
            End If

            iRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return iRtn
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''      udlファイル作成</summary>
    ''' <param name="PI_udlPath">        (INPUT)  Path </param>
    ''' <param name="PI_ServerNm">    (INPUT)  Databaase Server名 </param>
    ''' <param name="PI_DbNm">        (INPUT)  Databaase 名 </param>
    ''' <param name="PO_ErrMsg">(OUTPUT) エラー時エラーメッセージ </param>
    ''' <returns>   0    : 正常
    '''             0以外: エラー </returns>
    ''' -----------------------------------------------------------------------------
    Private Function MakeUDLFile(ByRef PI_udlPath As String,
                                 ByVal PI_ServerNm As String,
                                 ByVal PI_DbNm As String,
                                 ByRef PO_ErrMsg As String) As Integer
        ' PO_ErrMsg is assigned only in the Catch, so on success the caller's existing message is
        ' left as it was.
        Dim iRtn As Integer = -255

        Try
            '==========UDLデータベース接続情報書き込み==========
            Dim writeUDLFile As New StreamWriter(PI_udlPath, False, System.Text.Encoding.GetEncoding("UTF-16"))
            writeUDLFile.WriteLine("[oledb]")
            writeUDLFile.WriteLine("; Everything after this line is an OLE DB initstring")
            ' The init string after the header names the SQLOLEDB provider, with the catalog and
            ' data source taken from the arguments.
            writeUDLFile.WriteLine("Provider=SQLOLEDB.1;Persist Security Info=False;User ID=lornefen;Initial Catalog=" & PI_DbNm & ";Data Source=" & PI_ServerNm)
            ' Close flushes the writer; an exception before this line skips it and returns -255.
            writeUDLFile.Close()
            iRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

        Return iRtn

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''      追加ライセンスの登録</summary>
    ''' <param name="PI_udlPath">(INPUT) udlPaht </param>
    ''' <param name="PI_drFirstLic">(INPUT) 1個目のライセンス情報 </param>
    ''' <param name="PI_cnnAmazon">(INPUT)Amazon接続ｸﾗｽ </param>
    ''' <param name="PO_ErrMsg">  (OUTPUT) エラー時エラーメッセージ </param>
    ''' <returns>   0    : 正常
    '''             0以外: エラー </returns>
    ''' -----------------------------------------------------------------------------
    Private Function AddOther_License(ByVal PI_udlPath As String,
                                            ByRef PI_drFirstLic As DataRow,
                                            ByRef PI_cnnAmazon As Com01,
                                            ByRef PO_ErrMsg As String) As Integer
        ' Each added key is committed on its own. A failure ends the loop, and the Finally block
        ' rolls back only the current key.
        Dim iFnc As Integer
        Dim strMsg As New StringBuilder

        Dim ds As DataSet
        Dim dr As DataRow
        Dim strLicenseKey As String
        Dim intMonths As Integer

        Dim sysYmd As String
        Dim sysLimitYmd As String

        Dim SelfServerNm As String = ""
        Dim selfDbNm As String = ""
        Dim selfUserId As String = ""
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            '-----------------------------------------
            ' 追加時の引継ぎ情報をセットする
            '-----------------------------------------
            SelfServerNm = CStr(PI_drFirstLic.Item("SELF_DB_SERVER"))
            selfDbNm = CStr(PI_drFirstLic.Item("SELF_DB_NAME"))
            selfUserId = CStr(PI_drFirstLic.Item("SELF_USER_ID"))

            '-----------------------------------------
            ' 追加処理として２～７個目のライセンスを登録
            '-----------------------------------------
            Dim iLoop As Integer = 0
            ' At most six more keys, numbered 2 to 7 in the prompt. iLoop grows only after a
            ' commit, so a rejected key asks again for the same number.
            While iLoop < 6

                strMsg.Length = 0
                strMsg.AppendLine("追加するライセンスキーがある場合は入力してください　（" & iLoop + 2 & "個目）")
                strMsg.AppendLine("")
                strMsg.AppendLine("ない場合はキャンセルをクリックしてください")

                strLicenseKey = InputBox(strMsg.ToString, "ライセンスキー追加")
                strLicenseKey = strLicenseKey.Trim
                ' Cancel or blank input ends the loop normally with 0, and keys already committed
                ' stay.
                If strLicenseKey = "" Then
                    iRtn = 0
                    Exit Try
                End If

                '==========================================
                ' BeginTran
                '==========================================
                If gcnnAmazon.BeginTrans <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If


                '-----------------------------------------
                ' 入力されたライセンスキーの仮登録を確認
                '-----------------------------------------
                ds = New DataSet
                ' A negative result exits with -255, so the Finally block rolls back this key's
                ' transaction.
                iFnc = FK27_CheckLicenseKey_CanUse(strLicenseKey, -1, intMonths, PO_ErrMsg, ds)
                If iFnc < 0 Then
                    Exit Try
                End If

                If iFnc = 15 Then
                    PO_ErrMsg = "入力されたライセンスキーを確認できませんでした"
                    MessageBox.Show(PO_ErrMsg, "ライセンスキー追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' A rejected key (15 unknown, 30 already registered) is shown to the user,
                    ' rolled back, and asked for again without failing the whole loop.
                    gcnnAmazon.RollBack()
                    PO_ErrMsg = ""
                    Continue While

                ElseIf iFnc = 30 Then
                    PO_ErrMsg = "入力されたライセンスキーは既に登録されています"
                    MessageBox.Show(PO_ErrMsg, "ライセンスキー追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    gcnnAmazon.RollBack()
                    PO_ErrMsg = ""
                    Continue While

                End If

                ' Row 0 comes from FK27_CheckLicenseKey_CanUse for this key. Its start and limit
                ' dates are set by the same one-day-short rule as in Start_License, using
                ' intMonths.
                dr = ds.Tables(0).Rows(0)
                Dim strNewLicenseKey As String = CStr(dr.Item("LICENSE_KEY")).Trim

                '-----------------------------------------
                ' 取得した使用可能期間を使用して
                ' 追加キーのデータをセットする
                '-----------------------------------------
                Dim dtStart As Date = PI_cnnAmazon.Get_JaoanStandartTime
                sysYmd = dtStart.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                Dim dtLimit As Date = dtStart.AddMonths(intMonths)
                '使用期限終了日
                dtLimit = dtLimit.AddDays(-1)
                sysLimitYmd = dtLimit.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                '-----------------------------------------
                ' LICENSE_TABLEのdrを更新する
                '-----------------------------------------
                dr.Item("START_YMD") = sysYmd
                dr.Item("YUKO_LIMIT_YMD") = sysLimitYmd
                dr.Item("SELF_DB_SERVER") = SelfServerNm
                dr.Item("SELF_DB_NAME") = selfDbNm
                dr.Item("SELF_USER_ID") = selfUserId

                ' Only the license row and a terminal record are written per added key; the shared
                ' database was already claimed by the first key.
                iFnc = UpdateAmazon_LicenseTable(dr, PI_cnnAmazon, PO_ErrMsg)
                If iFnc <> 0 Then
                    Exit Try
                End If

                '----------------------------------
                ' C01_TANMATSUテーブルINSERT
                '----------------------------------
                iFnc = FK27_Insert_C01_TANMATU(PI_udlPath, strNewLicenseKey, sysLimitYmd, selfUserId, PO_ErrMsg)
                If iFnc < 0 Then
                    Exit Try
                End If


                '==========================================
                ' コミット処理
                '==========================================
                gcnnAmazon.Commit()

                iLoop += 1
            End While

            iRtn = 0
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Exit Try
        Finally
            ' A Catch leaves iRtn at -255, so an exception rolls back the open transaction, as do
            ' the failures above.
            If iRtn < 0 Then
                '==========================================
                ' ロールバック処理
                '==========================================
                gcnnAmazon.RollBack()
            End If
        End Try

        Return iRtn

    End Function

End Module
