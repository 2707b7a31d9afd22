' Starts a single-instance label-issuing WinForms program and exposes session globals through
' named properties. Main takes a named mutex, initializes the session with FK01_Initialize, then
' fills module-level state (MyIniData, MyOutputJyoken, MySearchFlg) before it creates
' LabelIssueForm and runs it. After the form closes, Main calls FK01_Finalize. GetUnyoValue and
' SetUnyoValue read and write settings keyed by the program ID. Each helper catches its own
' exceptions and shows them through SetExceptionMsg as a message box instead of rethrowing.
Imports MiteRio.ML61_Const

Module MDL_ML61_Main

    Public Const C_MSGBOX_TITLE As String = "ラベル"                 'MsgBoxタイトル

    Public Const C_PG_ID As String = "ML61"
    ''' <summary>
    ''' Returns the shared gcnnMain object directly and holds no connection of its own.
    ''' </summary>
    Public ReadOnly Property MyDbManager() As Com01
        Get
            Return gcnnMain
        End Get
    End Property
#Region "UnyoInfoMenu01情報関連"
    ''' <summary>プログラムID、プログラムを特定するキーを取得または設定する</summary>
    Public Property ProgramId() As String
        Get
            ' Main sets this before FK01_Initialize, so code that reads it earlier sees whatever
            ' gstrPgID already held.
            Return gstrPgID
        End Get
        Set(ByVal strSetProgramId As String)
            gstrPgID = strSetProgramId
        End Set
    End Property

    ''' <summary> 呼び出し元プログラムにより設定されたパラメータ </summary>
    Public ReadOnly Property PgParam() As String()
        Get
            ' Returns the global array itself, so changing an element through this property
            ' changes gstrAddParam.
            Return gstrAddParam
        End Get
    End Property

    ''' <summary> Imageフォルダへのフルパス </summary>
    Public ReadOnly Property ImgFilePath() As String
        Get
            Return gstrImgDirNm
        End Get
    End Property
    ''' <summary> Tempフォルダへのフルパス </summary>
    Public ReadOnly Property TempFilePath() As String
        Get
            Return gstrMyTmpDirNm
        End Get
    End Property
    ''' <summary> EXCELフォルダへのフルパス </summary>
    Public ReadOnly Property XlsFilePath() As String
        Get
            Return gstrXlsDirNm
        End Get
    End Property
    ''' <summary> 会計コード </summary>
    Public ReadOnly Property KaiCd() As String
        Get
            Return gstrKaiCd
        End Get
    End Property
    ''' <summary>Jointjyoho.iniのフルパス</summary>
    Public ReadOnly Property IniFilePath() As String
        Get
            Return gstrMyPgIniFullPath
        End Get
    End Property
    ''' <summary> 型番タイトル文字列 </summary>
    Public ReadOnly Property DISP_KATABAN() As String
        Get
            Return gstrKIKAKU_TITLE
        End Get
    End Property

    ''' <summary> 初期表示の事業所コード取得する </summary>
    Public ReadOnly Property InitJigyoshoCd() As Integer
        Get
            Return gunyKNSK_INIT_JIGYOU
        End Get
    End Property

    ''' <summary> ログインユーザーの事業所コード取得する </summary>
    Public ReadOnly Property LoginJigyoshoCd() As Integer
        Get
            ' Returns the fixed value 1 and reads no global, unlike InitJigyoshoCd.
            Return 1
        End Get
    End Property

    ''' <summary> 入力担当事業所コード </summary>
    Public Property InputTantoJigyoshoCd() As String
        Get
            Return gstrInpJigyou
        End Get
        Set(ByVal value As String)
            gstrInpJigyou = value
        End Set
    End Property

#End Region

#Region "メイン処理"
    ''' <summary>
    ''' Kept in a module field so the mutex object stays referenced for as long as Main runs and can
    ''' be released in Finally.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex
    <STAThread()>
    Sub Main()
        '-------------------------------------------------------------------------------
        ' 処理概要 : メイン処理
        ' 関 数 名 : Main
        '-------------------------------------------------------------------------------
        Dim intRtn As Integer
        Dim strErrMsg As String = String.Empty
        Dim strCmdLn As String = String.Empty
        Dim bExec As Boolean = False
        Try
            '初期化
            bExec = False

            ' Removes every backslash, because Windows reads a backslash in a mutex name as a
            ' namespace separator. For example, "C:\Tools\Label" & "App" & ".exe" gives
            ' "C:ToolsLabelApp.exe". Copies in different folders therefore get different names and
            ' can run at the same time.
            strCmdLn = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New System.Threading.Mutex(False, strCmdLn)

            ' A timeout of 0 tries to take the mutex without waiting. False means another process
            ' with the same executable path already owns it.
            If m_mutex.WaitOne(0, False) = False Then

                ' bExec stays False so Finally does not call ReleaseMutex on a mutex this process
                ' does not own, which would throw.
                bExec = False
                System.Windows.Forms.MessageBox.Show(CMSG_W_PG_LOAD, CSTR_MSGBOX_TITLE,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' No message loop is running yet, so Main simply continues into Finally and ends.
                System.Windows.Forms.Application.Exit()
            Else
                bExec = True

                ' アプリケーション オブジェクトのプロパティを設定
                System.Windows.Forms.Application.EnableVisualStyles()
                ' Must run before any form is created, which is why it comes ahead of
                ' LabelIssueForm.
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)


                'プログラムID設定
                ProgramId = CSTR_PG_ID

                '初期処理
                intRtn = FK01_Initialize(True, strErrMsg)
                'conInitializeのみ
                If Not intRtn.Equals(CINT_RET_EXIST) Then
                    '処理無し or エラー
                    MessageBox.Show(strErrMsg, CSTR_MSGBOX_TITLE,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Exit Sub still passes through Finally, so the mutex is released, but
                    ' FK01_Finalize is skipped on this path.
                    Exit Sub
                End If

                'Iniファイルの読み込み
                MyIniData = GetIniData()


                ' The ini settings and the default search conditions are stored in shared state
                ' before the form is constructed.
                MyOutputJyoken = SetInitSerchData()

                MySearchFlg = False

                'Log書き込み
                FK01_WriteOpeLog("起動", "")

                Dim objFrm As New LabelIssueForm
                ' The form's constructor can set DialogResult to Abort to signal that it should
                ' not be shown. In that case the form is disposed instead of run. Application.Run
                ' blocks until the form closes.
                If Not objFrm.DialogResult = DialogResult.Abort Then
                    System.Windows.Forms.Application.Run(objFrm)
                Else
                    objFrm.Dispose()
                End If

                ' Reached only after the form has closed or been aborted.
                FK01_Finalize()
            End If

        Catch ex As Exception
            ' GetFrame(0) is Main's own frame, so the message names Main. The other helpers use
            ' GetFrame(1), which names their caller instead.
            Dim Sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            '例外が発生した時の処理
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Sf)
        Finally
            If (bExec = True) Then
                m_mutex.ReleaseMutex()

            End If
        End Try
    End Sub
#End Region
    '' <summary>
    '' 初期検索条件セット
    '' </summary>
    '' <param name="なし"></param>
    '' <remarks></remarks>
    Private Function SetInitSerchData() As Hashtable
        ' Hashtable.Add throws on a duplicate key. If two constants shared a value, the catch
        ' would report it and the function would return the table filled only up to that point.
        Dim htblOutputJyoken As Hashtable = New Hashtable
        Try

            htblOutputJyoken.Add(CSTR_SERCH_HTUNO_F, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_HTUNO_T, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_JYUNO_F, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_JYUNO_T, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_HTUDATE_F, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_HTUDATE_T, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_SIIRE, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_SIIRE_NM, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_CHOKU_CD, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_CHOKU_NM, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_TXTCHOKU_NM, String.Empty)
            ' This value is the Integer 0 rather than a string, unlike every other default. The
            ' two "全て" entries are the only non-empty strings.
            htblOutputJyoken.Add(CSTR_SERCH_JIGYO_INDEX, 0)
            htblOutputJyoken.Add(CSTR_SERCH_JIGYO_ITEM, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_BUKA, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_BUKA_NM, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_TANTO, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_TANTO_NM, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_NONYU_KIJITU_F, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_NONYU_KIJITU_T, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_TEKIYO, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_NYUKA, "全て")
            htblOutputJyoken.Add(CSTR_SERCH_SHOHIN, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_SHOHIN_NM, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_HINNM, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_KENNM, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_BIKO, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_MARK, "全て")
            htblOutputJyoken.Add(CSTR_SERCH_INPUT, String.Empty)
            htblOutputJyoken.Add(CSTR_SERCH_INPUT_NM, String.Empty)


        Catch ex As Exception
            Dim Sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(1)
            '例外が発生した時の処理
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, Sf)
        End Try
        ' Returned even after an exception, so callers may receive a table with keys missing.
        Return htblOutputJyoken
    End Function
    Public Sub SetExceptionMsg(ByVal ex As Exception, ByVal MsgBtn1 As MessageBoxButtons,
                         ByVal MsgIcon As MessageBoxIcon, ByVal sf As System.Diagnostics.StackFrame)
        Dim strMsg As String

        ' The message format is the exception text, a blank line, the reflected type, then the
        ' method name taken from the supplied frame.
        strMsg = ex.Message & vbCrLf & vbCrLf
        strMsg = strMsg & sf.GetMethod.ReflectedType.ToString & vbCrLf
        strMsg = strMsg & sf.GetMethod.Name

        System.Windows.Forms.MessageBox.Show(strMsg, CSTR_MSGBOX_TITLE, MsgBtn1, MsgIcon)

    End Sub
    Public Function GetIniData() As Hashtable
        Dim ret As Integer = 0
        Dim strLPath As String = String.Empty
        Dim htblIniData As Hashtable = New Hashtable

        Try
            ' A value counts only when the call returns CINT_RET_EXIST and the string is
            ' non-empty. Otherwise "1" is stored, so both keys are present whenever no exception
            ' occurs.
            ret = Com05_IniGet(IniFilePath, ML61_Const.CSTR_INI_KEY_SECTION_FIXED, ML61_Const.CSTR_INI_KEY_PREVIEW, strLPath)
            If ret.Equals(CINT_RET_EXIST) AndAlso Not strLPath.Equals(String.Empty) Then
                htblIniData.Add(CSTR_INI_KEY_PREVIEW, strLPath)
            Else
                htblIniData.Add(CSTR_INI_KEY_PREVIEW, "1")
            End If


            ' strLPath is reused from the preview lookup. The same rule applies here: missing or
            ' empty falls back to "1".
            ret = Com05_IniGet(IniFilePath, ML61_Const.CSTR_INI_KEY_SECTION_FIXED, ML61_Const.CSTR_INI_PRINTER_LABEL, strLPath)
            If ret.Equals(CINT_RET_EXIST) AndAlso Not strLPath.Equals(String.Empty) Then
                htblIniData.Add(CSTR_INI_PRINTER_LABEL, strLPath)
            Else
                htblIniData.Add(CSTR_INI_PRINTER_LABEL, "1")
            End If

        Catch ex As Exception
            Dim Sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(1)
            '例外が発生した時の処理
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, Sf)
        End Try
        ' After an exception this may return a table without the printer key, or without both
        ' keys.
        Return htblIniData
    End Function
    ''' <summary>
    ''' DBからデータ取得処理
    ''' </summary>
    ''' <param name="strKey">取得値のKey</param>
    ''' <returns>指定キーのDBデータ、存在しない場合空文字列</returns>
    ''' <remarks></remarks>
    Public Function GetUnyoValue(ByVal strKey As String) As String
        Dim strValue As String = String.Empty
        Dim strErrMsg As String = String.Empty

        '' データを取得する
        Try
            ' The second argument is empty, which matches SetUnyoValue. A failed read returns an
            ' empty string, so a missing key looks the same to the caller as a stored empty value.
            If Not FK01_GetUnyoInfoOne(ML61_Const.CSTR_PG_ID, String.Empty, strKey, strValue, strErrMsg, "", "", "").Equals(CINT_RET_EXIST) Then
                ' 取得でき、発生したエラーが致命的でない場合でもメッセージを表示する
                If Not strErrMsg.Equals(String.Empty) Then
                    ' The warning appears only when an error text came back, so a key that simply
                    ' is not found stays silent.
                    MessageBox.Show(ML61_Const.CMSG_W_DB_UNYO_GET, ML61_Const.CSTR_MSGBOX_TITLE,
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return String.Empty
            End If
        Catch ex As Exception
            Dim Sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(1)
            '例外が発生した時の処理
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, Sf)
        End Try
        ' データを返す
        Return strValue
    End Function

    ''' <summary>
    ''' DBへデータ保存処理
    ''' </summary>
    ''' <param name="strKey">設定値のKey</param>
    ''' <param name="strValue">設定値の文字列</param>
    ''' <returns>正常終了した場合 True を返す。</returns>
    Public Function SetUnyoValue(ByVal strKey As String, ByVal strValue As String) As Boolean
        Dim strErrMsg As String = String.Empty

        Try
            ' Unqualified, this resolves through the Imports to the same ML61_Const value that
            ' GetUnyoValue names explicitly.
            Dim PgId As String = CSTR_PG_ID
            Dim UsrName As String = String.Empty

            '' データを設定する
            If Not FK01_WriteUnyoInfo(PgId, UsrName, strKey, strValue, strErrMsg, True, True, "", "", "", "").Equals(CINT_RET_EXIST) Then
                ' メッセージを表示し中断
                MessageBox.Show(ML61_Const.CMSG_W_DB_UNYO_SET, ML61_Const.CSTR_MSGBOX_TITLE,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Catch ex As Exception
            Dim Sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(1)
            '例外が発生した時の処理
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, Sf)
            ' Exceptions are reported and also return False, so False covers both a refused write
            ' and a thrown error.
            Return False
        End Try

        ' Reached only when the write returned CINT_RET_EXIST.
        Return True
    End Function
End Module
