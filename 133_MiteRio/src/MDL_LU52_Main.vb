' Starts the program whose main window is CreditControlTableForm and holds the state its screens
' share. Main takes a named mutex so that only one copy runs. It then initializes the FK01 common
' layer, stores the INI settings and the initial search conditions in LU52_Const, logs the start,
' runs the form and finalizes FK01 once the form's message loop ends. Most properties read or
' write FK01 globals directly, so a value set in one place is seen by every reader of the same
' field. Exceptions caught in this module are shown through SetExceptionMsg as a message box and
' are not rethrown.
Option Strict On
Option Explicit On
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic

Module MDL_LU52_Main

    'アプリケーション二重起動防止用Mutex
    Private m_mutex As System.Threading.Mutex

    '特殊仕訳区分の名称
    Public ReadOnly Property TokuKbn01() As String
        Get
            ' The five TokuKbn properties pass FK01's special journal category names straight
            ' through. SetInitSerchData pairs each of them with an empty code.
            Return FK01.gstrTOKSK_KBN1
        End Get
    End Property
    Public ReadOnly Property TokuKbn02() As String
        Get
            Return FK01.gstrTOKSK_KBN2
        End Get
    End Property
    Public ReadOnly Property TokuKbn03() As String
        Get
            Return FK01.gstrTOKSK_KBN3
        End Get
    End Property
    Public ReadOnly Property TokuKbn04() As String
        Get
            Return FK01.gstrTOKSK_KBN4
        End Get
    End Property
    Public ReadOnly Property TokuKbn05() As String
        Get
            Return FK01.gstrTOKSK_KBN5
        End Get
    End Property


    ''' <summary> メッセージボックスの見出し </summary>
    Public Const C_MSGBOX_TITLE As String = "与信管理表"
    ''' <summary> 画面ID </summary>
    Public Const ProgramCode As String = "LU52"


    ''' <summary>共通関数で利用する共通DBクラス </summary>
    Public ReadOnly Property MyDbManager() As Com01
        Get
            Return FK01.gcnnMain
        End Get
    End Property

    ''' <summary>現在動作中のPGID </summary>
    Public Property ProgramId() As String
        Get
            ' ProgramId has no backing field of its own. The setter writes FK01.gstrPgID, so any
            ' code reading that global sees the change at once.
            Return FK01.gstrPgID
        End Get
        Set(ByVal Value As String)
            FK01.gstrPgID = Value
        End Set
    End Property

    Public ReadOnly Property PgParam() As String()
        Get
            Return FK01.gstrAddParam
        End Get
    End Property

    ''' <summary>画像ファイルの格納場所</summary>
    Public ReadOnly Property ImgFilePath() As String
        Get
            Return FK01.gstrImgDirNm
        End Get
    End Property

    ''' <summary>一時ファイルの格納場所</summary>
    Public ReadOnly Property TempFilePath() As String
        Get
            Return FK01.gstrMyTmpDirNm
        End Get
    End Property

    ''' <summary>帳票設定ファイルの格納場所</summary>
    Public ReadOnly Property XlsFilePath() As String
        Get
            Return FK01.gstrXlsDirNm
        End Get
    End Property

    ''' <summary>会社コード</summary>
    Public ReadOnly Property CompanyCode() As String
        Get
            Return FK01.gstrKaiCd
        End Get
    End Property

    ''' <summary> INIファイルのフルパス </summary>
    Public ReadOnly Property IniFilePath() As String
        Get
            Return FK01.gstrMyPgIniFullPath
        End Get
    End Property


    Public ReadOnly Property DISP_KATABAN() As String
        Get
            Return FK01.gstrKIKAKU_TITLE
        End Get
    End Property

    ''' ***********************************************************************************
    ''' <summary> 画面初期起動時入力対象となる「出荷先（工場）」 </summary>
    ''' <returns>numeric</returns>
    ''' ***********************************************************************************
    Public ReadOnly Property InitJigyoshoCd() As Integer
        Get
            ' CInt converts whatever FK01 holds. A non-numeric value throws InvalidCastException,
            ' and a fractional value rounds to even, so 2.5 becomes 2 and 3.5 becomes 4.
            Return CInt(FK01.gunyKNSK_INIT_JIGYOU)
        End Get
    End Property

    ''' ***********************************************************************************
    ''' <summary> ログイン者の所属事業所CD </summary>
    ''' <returns>numeric</returns>
    ''' ***********************************************************************************
    Public ReadOnly Property LoginJigyoshoCd() As Integer
        Get
            ' Returns the constant 1 and reads no FK01 field, unlike the properties around it.
            Return 1
        End Get
    End Property

    ''' ***********************************************************************************
    ''' <summary> 画面に入力された入力事業所CD </summary>
    ''' ***********************************************************************************
    Public Property InputTantoJigyoshoCd() As String
        Get
            ' InputTantoJigyoshoCd reads and writes the shared FK01.gstrInpJigyou, so it keeps the
            ' last value entered on any screen.
            Return FK01.gstrInpJigyou
        End Get
        Set(ByVal Value As String)
            FK01.gstrInpJigyou = Value
        End Set
    End Property

#Region " Main処理 "
    ''' ***********************************************************************************
    ''' <summary>初期処理</summary>
    ''' <remarks>CommonGlobalsの初期処理でDBに接続する</remarks>
    ''' ***********************************************************************************
    <STAThread()>
    Public Sub Main()
        Dim Ret As Integer
        Dim Msg As String = String.Empty
        Dim strAppPath As String = String.Empty
        ' mutexCreated records whether this process owns the mutex. The Finally block releases the
        ' mutex only then, because calling ReleaseMutex without ownership throws.
        Dim mutexCreated As Boolean = False
        Try

            ''--- アプリケーション二重起動防止処理 Start ---------------------------------------------
            '実行ファイルのパス(アプリケーション名)をMutex名にする
            mutexCreated = False
            ' The mutex name is the executable's full path with every backslash removed, since
            ' Windows reads a backslash in a kernel object name as a namespace separator. For
            ' example, directory C:\App and assembly LU52 give "C:\AppLU52.exe", which becomes
            ' "C:AppLU52.exe". A copy started from a different folder therefore gets a different
            ' name and is not blocked.
            strAppPath = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            'Mutexオブジェクトの作成
            m_mutex = New System.Threading.Mutex(False, strAppPath)
            'ミューテックスの所有権を要求
            If m_mutex.WaitOne(0, False) = False Then
                mutexCreated = False
                '取得失敗
                MessageBox.Show(LU52_Const.ERROR_PG_LOAD, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Exit Sub still runs the Finally block, but mutexCreated is False there, so
                ' nothing is released.
                Exit Sub
            Else
                mutexCreated = True
            End If
            ''--- アプリケーション二重起動防止処理 End -----------------------------------------------
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'CommonGlobalsの全画面共通の初期処理（接続処理,アドレス項目設定等）
            ProgramId = LU52_Const.CSTR_PG_ID

            Ret = FK01.FK01_Initialize(True, Msg)

            ' Only the CINT_RET_EXIST result counts as a successful initialization. Any other
            ' value skips the form entirely and shows the Msg text filled in by FK01_Initialize.
            If Ret.Equals(LU52_Const.CINT_RET_EXIST) Then
                ' MyIniData and MyOutputJyoken are stored before the form is constructed, so they
                ' are already set when the form's constructor runs.
                LU52_Const.MyIniData = GetIniData()
                '全ユニット出力条件としてDictionaryに格納
                LU52_Const.MyOutputJyoken = SetInitSerchData()
                'App起動のログを残す
                FK01.FK01_WriteOpeLog("起動", "")
                Dim MyForm1 As New CreditControlTableForm

                ' The form's DialogResult is checked right after construction. If it is already
                ' Abort, the form is disposed without entering the message loop, and FK01_Finalize
                ' still runs.
                If Not MyForm1.DialogResult = DialogResult.Abort Then

                    Application.Run(MyForm1)
                Else

                    MyForm1.Dispose()
                End If

                ' Reached both after Application.Run returns and after the aborted form is
                ' disposed, so FK01 is finalized in either case.
                Call FK01.FK01_Finalize()
            Else
                MessageBox.Show(Msg, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'DB接続NGの場合も、処理終了を促すメッセージを表示するのみ →Mainへ戻りアプリ終了
            End If

        Catch ex As Exception
            ' Main is the entry point and has no managed caller, so frame 0, Main itself, is named.
            Dim sf As New StackTrace()
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, sf.GetFrame(0))
        Finally
            ''多重起動チェック用Mutexを開放
            If mutexCreated = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub
#End Region

#Region "SetSerchInitData"
    ''' ***********************************************************************************
    ''' <summary>特殊仕訳区分のコードを空文字、名称を区分名で設定</summary>
    ''' <remarks>全ユニットデータの初期検索時抽出用の格納</remarks>
    ''' ***********************************************************************************
    Private Function SetInitSerchData() As Hashtable
        ' Builds ten entries: each of the five categories gets an empty code and its name from
        ' TokuKbn01 to TokuKbn05.
        Dim MyReturn As New Hashtable

        Try

            ' Hashtable.Add throws on a duplicate key. If two of these constants were equal, the
            ' exception would be shown and the partly filled table returned.
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN1_CD, "")
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN1_NM, TokuKbn01)
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN2_CD, "")
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN2_NM, TokuKbn02)
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN3_CD, "")
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN3_NM, TokuKbn03)
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN4_CD, "")
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN4_NM, TokuKbn04)
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN5_CD, "")
            MyReturn.Add(LU52_Const.CSTR_SERCH_TOKUKBN5_NM, TokuKbn05)

        Catch ex As Exception
            ' The StackTrace is created inside this function, so frame 0 is this function and
            ' frame 1 is its caller. The message therefore names the caller, Main, not this
            ' function.
            Dim sf As New StackTrace()
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, sf.GetFrame(1))
        End Try

        Return MyReturn

    End Function
#End Region

#Region "例外処理メッセージ表示用"
    ''' ***********************************************************************************
    ''' <summary>メッセージボックス共通部品：例外処理部分で使用</summary>
    ''' <remarks>Exceptionの内容をMessageBoxで表示</remarks>
    ''' ***********************************************************************************
    Public Sub SetExceptionMsg(ByVal ex As Exception, ByVal MsgBtn1 As System.Windows.Forms.MessageBoxButtons, ByVal MsgIcon As System.Windows.Forms.MessageBoxIcon, ByVal sf As StackFrame)
        ' The message shows the exception text, a blank line, the full name of the frame method's
        ' reflected type and then the method name. It uses the caller's buttons and icon with the
        ' program's title.
        MessageBox.Show(ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod().Name, LU52_Const.CSTR_MSGBOX_TITLE, MsgBtn1, MsgIcon)
    End Sub
#End Region

#Region "INIファイル情報取得"
    ''' <summary>==========================================
    ''' INIファイルの設定を取得
    ''' </summary>
    ''' <remarks>デフォルト1 = 出力ボタン押下時にpreview画面表示
    ''' 与信額0ON/OFF
    ''' 債権0ON/OFF
    ''' 一括税処理指定値
    ''' 出力種別ON/OFF
    ''' プリンター与信印刷デフォルト指定
    ''' </remarks>
    Public Function GetIniData() As Hashtable
        ' Each of the six settings is read from the same fixed section. A value is kept only when
        ' the read returns CINT_RET_EXIST and the text is not empty; otherwise a default string is
        ' stored. Values stay strings, and the caller converts them.
        Dim intret As Integer = 0
        ' strValue is reused for all six reads. It is only taken into the table when that read
        ' reports success, so a value left over from an earlier key is never stored under a later
        ' one.
        Dim strValue As String = String.Empty

        Dim rtnHT As New Hashtable
        Try
            'INIファイルからプレビュー表示ON/OFFを取得
            intret = Com05.Com05_IniGet(IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_PREVIEW, strValue)
            If intret.Equals(LU52_Const.CINT_RET_EXIST) AndAlso strValue <> "" Then
                ' For example, a missing preview key stores "1", and a present key set to 0 stores
                ' "0".
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_PREVIEW, strValue)
            Else
                'デフォルト　1
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_PREVIEW, "1")
            End If

            'INIファイルから与信ゼロ出力ON/OFFを取得
            intret = Com05.Com05_IniGet(IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_YOSIN_ZERO, strValue)
            If intret.Equals(LU52_Const.CINT_RET_EXIST) AndAlso strValue <> "" Then
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_YOSIN_ZERO, strValue)
            Else
                'デフォルト　0
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_YOSIN_ZERO, "0")
            End If

            'INIファイルから債権ゼロ出力ON/OFFを取得
            intret = Com05.Com05_IniGet(IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_SAIKEN_ZERO, strValue)
            If intret.Equals(LU52_Const.CINT_RET_EXIST) AndAlso strValue <> "" Then
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_SAIKEN_ZERO, strValue)
            Else
                'デフォルト　0
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_SAIKEN_ZERO, "0")
            End If

            'INIファイルから一括税処理指定ON/OFFを取得
            intret = Com05.Com05_IniGet(IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_IKKATUZEI, strValue)
            If intret.Equals(LU52_Const.CINT_RET_EXIST) AndAlso strValue <> "" Then
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_IKKATUZEI, strValue)
            Else
                'デフォルト　0
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_IKKATUZEI, "0")
            End If

            'INIファイルから出力種別指定ON/OFFを取得
            intret = Com05.Com05_IniGet(IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_KEY_SYUTUTYPE, strValue)
            If intret.Equals(LU52_Const.CINT_RET_EXIST) AndAlso strValue <> "" Then
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_SYUTUTYPE, strValue)
            Else
                'デフォルト　0
                rtnHT.Add(LU52_Const.CSTR_INI_KEY_SYUTUTYPE, "0")
            End If

            'INIファイルからプリンター与信印刷デフォルトを取得
            intret = Com05.Com05_IniGet(IniFilePath, LU52_Const.CSTR_INI_KEY_SECTION_FIXED, LU52_Const.CSTR_INI_PRINTER_YOSIN, strValue)
            If intret.Equals(LU52_Const.CINT_RET_EXIST) AndAlso strValue.Equals(String.Empty) = False Then
                rtnHT.Add(LU52_Const.CSTR_INI_PRINTER_YOSIN, strValue)
            Else
                'デフォルト　1
                rtnHT.Add(LU52_Const.CSTR_INI_PRINTER_YOSIN, "1")
            End If

        Catch ex As Exception
            Dim sf As New StackTrace()
            ' If an exception stops this sequence, the returned table holds only the keys added
            ' before it, and callers looking up later keys find none.
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, sf.GetFrame(1))
        End Try

        Return rtnHT

    End Function

#End Region

#Region "運用テーブル取得"
    ''' <summary>==========================================
    ''' 運用テーブルの設定を取得
    ''' </summary>
    Public Function GetUnyoValue(ByVal strKey As String) As String
        Dim intret As Integer = 0
        Dim strValue As String = String.Empty
        Dim strErr As String = String.Empty

        Try
            ' The operations table is read with this program's ID, an empty second argument and
            ' the requested key.
            intret = FK01.FK01_GetUnyoInfoOne(LU52_Const.CSTR_PG_ID, String.Empty, strKey, strValue, strErr, "", "", "") '運用情報を取得する
            ' When the read does not return CINT_RET_EXIST, the error message appears only if
            ' strErr was filled. Either way the result is an empty string, so a caller cannot tell
            ' a missing entry from a failed read by the return value alone.
            If intret.Equals(LU52_Const.CINT_RET_EXIST) = False Then
                If strErr.Equals(String.Empty) = False Then
                    MessageBox.Show(LU52_Const.ERROR_DB_UNYO_GET, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return String.Empty
            End If

        Catch ex As Exception
            Dim sf As New StackTrace()
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, sf.GetFrame(1))
        End Try

        ' After a caught exception the function still returns strValue, which is empty unless the
        ' call had already assigned it.
        Return strValue

    End Function
#End Region
#Region "運用テーブル更新"
    ''' <summary>==========================================
    ''' 運用テーブルの設定を更新
    ''' </summary>
    Public Function SetUnyoValue(ByVal strKey As String, ByVal strValue As String) As Boolean
        Dim intret As Integer = 0
        Dim strErr As String = String.Empty

        Try
            ' The program ID and the empty second argument match those that GetUnyoValue passes
            ' for the same key.
            Dim strPgID As String = LU52_Const.CSTR_PG_ID
            Dim strDocID As String = String.Empty


            intret = FK01.FK01_WriteUnyoInfo(strPgID, strDocID, strKey, strValue, strErr, True, True, "", "", "", "") '運用情報を書込む
            ' Returns False when the write result is not CINT_RET_EXIST; after a caught
            ' exception the message is shown and False is returned as well.
            If intret.Equals(LU52_Const.CINT_RET_EXIST) = False Then
                MessageBox.Show(LU52_Const.ERROR_DB_UNYO_SET, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        Catch ex As Exception
            Dim sf As New StackTrace()
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, sf.GetFrame(1))
            Return False
        End Try

        ' True is returned only when the write reported CINT_RET_EXIST and no exception occurred.
        Return True

    End Function

#End Region

    ''' <summary>
    ''' A public module field shared by the whole program; it holds 0 until something assigns it.
    ''' </summary>
    Public iPrintFl As Integer


End Module
