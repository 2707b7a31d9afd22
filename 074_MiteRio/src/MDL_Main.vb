' Entry point and shared helpers of the main menu program. Main takes a per-install mutex, runs
' the shared initialisation and seeds the login dialog from the ini file. It runs the menu form
' only when login returns OK, then calls FK01_Finalize, and errors become one message shown in
' Finally before the mutex is released. The public fields carry login results and auto-update
' settings to the menu forms. The read functions fill m_dsPg with programs and permissions, check
' C14_ACTIVE_PG for a stored window handle, and load the auto-update copy source.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text
Imports System.Threading

'**********************************************************
' 処理概要：メインメニュー（FkHanbai.exe）のメイン関数
'　多重起動チェック、共通初期処理、ログイン（frmKaisyaSet）、
'　メニュー画面（frmSysMenu）の表示、共通終了処理
' メニューの各画面で使用する変数と、プログラム一覧（C12_PROGRAM）・
' 起動PG（C14_ACTIVE_PG）の読み込み
'**********************************************************
Module MDL_Main

#Region "定数定義"
    Public Const C_MSGBOX_TITLE As String = "メインメニュー"
    '運用情報（C15_UNYO）のプログラムID
    Public Const C_PG_ID As String = "Menu"
#End Region

#Region "変数宣言"
    Private m_mutex As Mutex                        '多重起動チェック

    Public garrKaisya As New List(Of String)        '会社一覧（"会社コード:会社名"）
    Public m_InpManNm As String = ""                'ログイン担当者名
    Public m_LoginKaisya As String = ""             'ログイン会社コード
    Public m_noLicenceLogin As Boolean = False      'ライセンス無しログイン（端末マスタを更新しない）
    Public m_VerChkFileNm As String = ""            'バージョン表示
    Public m_selfUserId As String = ""              'ユーザID（SQL Azure(Self)）
    Public m_exePath__InsKaisya As String = ""      '会社データ作成（FkHb_C01.exe）のパス
    Public m_clsKaisya As CompanyRepository            '会社マスタ（会社データ削除）
    Public m_frmSyori As FRM_COM09_001 = Nothing    '処理中画面（会社データ削除）

    '自動更新設定
    Public m_DlProtocol As String = ""              'ダウンロード時の通信プロトコル
    Public m_SrcPc As String = ""                   'コピー元PC名
    Public m_SrcDir As String = ""                  'コピー元フォルダ

    ''' <summary>外国利用（運用情報 GAIKOKU_RIYO の値）</summary>
    Public Enum genmGaikokuRiyo As Integer
        Fuka = 0
    End Enum

    ''' <summary>FB引落入金オプション（運用情報 FB_HIKI_NYUKIN_OPTION の値）</summary>
    Public Enum genmFBHikiNyukinOption As Integer
        Nasi = 0
    End Enum

    ''' <summary>ダウンロード時の通信プロトコル（運用情報 DOWNLOAD_PROTOCOL の値）</summary>
    Public Enum Enm_DL_Protocol As Integer
        FTP = 0
        HTTP = 1
    End Enum
#End Region

#Region "メインプログラム"
    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim strMutexName As String
        Dim blnMutex As Boolean = False
        Dim dlgRtn As DialogResult

        Try
            '多重起動チェック
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' Backslashes are dropped from the install path because a backslash in a mutex name
            ' separates a namespace prefix. The resulting name makes a second start from the same
            ' folder fail the test below.
            m_mutex = New Mutex(False, strMutexName)
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Exit Try leaves blnMutex False, so Finally does not release a mutex this process
                ' never acquired.
                Exit Try
            End If
            blnMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            '共通初期処理（起動引数：会社 担当者 端末ID 端末名）
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                ' On failure FK01_Finalize is skipped, and Finally shows whatever message
                ' FK01_Initialize returned.
                Exit Try
            End If
            FK01_WriteOpeLog("起動", "")

            '前回ログインした会社・担当者（FkHanbai.ini [KAISYA]）をログイン画面の初期値にする
            Com05_IniGet(gstrMyIniFullPath, "KAISYA", "CODE", gusrRegInfo.KaiCd)
            Com05_IniGet(gstrMyIniFullPath, "KAISYA", "TANTO", gusrRegInfo.InpMan)
            'ログイン画面は会社コードが未設定のとき会社一覧を作る。会社・担当者はログインで決まる
            gstrKaiCd = ""
            gstrInpMan = ""

            'ログイン
            Using frmLogin As New frmKaisyaSet
                ' Using disposes the login form as soon as it closes. Only its DialogResult is
                ' kept.
                dlgRtn = frmLogin.ShowDialog()
            End Using

            'メニュー画面
            If dlgRtn = DialogResult.OK Then
                ' Application.Run blocks until the menu closes. FK01_Finalize below then runs
                ' whether or not login succeeded.
                Application.Run(New frmSysMenu)
            End If

            '共通終了処理
            FK01_Finalize()

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
#End Region

#Region "共通関数"
    '-------------------------------------------------------------------------------
    '　機能：プログラム一覧（C12_PROGRAM）と担当者権限（M30_KENGEN）を m_dsPg に読み込む
    '　　　　KYOKA_KBN       = 全担当者の許可区分（TAN_CD 空白の行。無ければ 0）
    '　　　　KYOKA_KBN_Login = ログイン担当者の許可区分（担当者個別の設定が1件も無ければ -1、
    '　　　　　　　　　　　　　　個別の設定があってこのプログラムの行が無ければ 0）
    '　戻値：0=正常, -255=異常（PO_ErrMsg にメッセージ）
    '-------------------------------------------------------------------------------
    Public Function ReadC12_PROGRAM(ByRef PO_ErrMsg As String) As Integer
        ' Builds the query and loads it into a new dataset, and only then replaces m_dsPg, so a
        ' failed read leaves the previous program list in place.
        Dim sql As New StringBuilder()
        Dim ds As DataSet = Nothing
        Dim ret As Com01Def.Com01Err
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            sql.AppendLine("SELECT ")
            sql.AppendLine(" C12.PG_ID, ")
            sql.AppendLine(" IsNull(C12.PG_NM, '') AS PG_NM, ")
            sql.AppendLine(" IsNull(M30.KYOKA_KBN, 0) AS KYOKA_KBN, ")
            ' Example: if the login staff member has M30 rows for other programs but none for this
            ' PG_ID, KYOKA_KBN_Login is 0. If they have no M30 rows in this company at all, it is
            ' -1.
            sql.AppendLine(" CASE WHEN EXISTS (SELECT * FROM M30_KENGEN AS M30T ")
            sql.AppendLine("                   WHERE M30T.KAISYA_CD = C12.KAISYA_CD AND ")
            sql.AppendLine("                         M30T.TAN_CD = @TAN_CD) ")
            sql.AppendLine("      THEN IsNull(M30L.KYOKA_KBN, 0) ELSE -1 END AS KYOKA_KBN_Login ")
            sql.AppendLine("FROM C12_PROGRAM AS C12 ")
            ' Two joins on M30_KENGEN: M30 matches the all-staff row with a blank TAN_CD, and M30L
            ' matches the login staff member's own row. Because both are LEFT JOINs, C12 rows stay
            ' even when neither matches.
            sql.AppendLine("LEFT JOIN M30_KENGEN AS M30 ON ")
            sql.AppendLine(" M30.KAISYA_CD = C12.KAISYA_CD AND ")
            sql.AppendLine(" M30.PG_ID = C12.PG_ID AND ")
            sql.AppendLine(" M30.TAN_CD = '' ")
            sql.AppendLine("LEFT JOIN M30_KENGEN AS M30L ON ")
            sql.AppendLine(" M30L.KAISYA_CD = C12.KAISYA_CD AND ")
            sql.AppendLine(" M30L.PG_ID = C12.PG_ID AND ")
            sql.AppendLine(" M30L.TAN_CD = @TAN_CD ")
            sql.AppendLine("WHERE ")
            ' Only programs with SIYO_KBN 1 for the current company are listed, in PG_ID order.
            sql.AppendLine(" C12.SIYO_KBN = 1 AND ")
            sql.AppendLine(" C12.KAISYA_CD = @KAISYA_CD ")
            sql.AppendLine("ORDER BY C12.PG_ID")

            ds = New DataSet()
            ' The staff code is trimmed before binding, while the company code is passed as it is.
            ret = gcnnMain.ExecuteAdapter(sql.ToString, ds, "C12_PROGRAM",
                                          New SqlParameter("@TAN_CD", Trim(gstrInpMan)),
                                          New SqlParameter("@KAISYA_CD", gstrKaiCd))
            If ret < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "プログラムマスタの読み込みに失敗しました。"
                Exit Try
            End If

            'ボタンのタグ（プログラムID）で検索する
            ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns("PG_ID")}

            If m_dsPg IsNot Nothing Then
                m_dsPg.Dispose()
            End If
            m_dsPg = ds
            ' Cleared after being handed over, so Finally does not dispose the dataset that m_dsPg
            ' now holds.
            ds = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If ds IsNot Nothing Then
                ds.Dispose()
            End If
        End Try

        Return intRtn
    End Function

    '-------------------------------------------------------------------------------
    '　機能：起動したプログラムが起動PGテーブル（C14_ACTIVE_PG）にウィンドウハンドルを
    '　　　　登録したかを調べる（この端末・この会社）
    '　戻値：0=登録あり, 15=未登録, -255=異常（PO_ErrMsg にメッセージ）
    '-------------------------------------------------------------------------------
    Public Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim ret As Com01Def.Com01Err
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The id is trimmed first, so an id made only of spaces counts as not given.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & "WHERE "
            ' Rows whose HWND is 0 are ignored, so only a program that stored a real handle for
            ' this terminal and company counts.
            strSQL = strSQL & " HWND <> 0 AND "
            strSQL = strSQL & " PG_ID = @PG_ID AND "
            strSQL = strSQL & " TANID = @TANID AND "
            strSQL = strSQL & " KAISYA_CD = @KAISYA_CD "

            ds = New DataSet()
            ret = gcnnMain.ExecuteAdapter(strSQL, ds, "",
                                          New SqlParameter("@PG_ID", PI_PgId),
                                          New SqlParameter("@TANID", gstrTanmatu),
                                          New SqlParameter("@KAISYA_CD", gstrKaiCd))
            ' The result rests only on ExecuteAdapter's return code, and the rows themselves are
            ' not read. An Inv code is passed back as the result with PO_ErrMsg left empty, which
            ' keeps it apart from the -255 failure that carries a message.
            If ret = Com01Def.Com01Err.Inv Then
                intRtn = Com01Def.Com01Err.Inv
                Exit Try
            ElseIf ret <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If ds IsNot Nothing Then
                ds.Dispose()
            End If
        End Try

        Return intRtn
    End Function

    '-------------------------------------------------------------------------------
    '　機能：自動更新のコピー元（運用情報 Menu の COPY_MOTO_PC / COPY_MOTO_DIR）を読み込む
    '　　　　（frmAutoUpdate が全社共通＝会社コード空白で保存した値）
    '　戻値：0=正常, 0未満=異常
    '-------------------------------------------------------------------------------
    Public Function ReadCopyMoto() As Integer
        Dim strErrMsg As String = ""
        ' The current company code is saved because the reads below run with it blank.
        Dim strKaiCd As String = gstrKaiCd
        Dim intRtn As Integer = -255

        Try
            gstrKaiCd = ""

            ' If the PC read fails, the folder read is skipped and -255 is returned. Any message
            ' the reads leave in strErrMsg is shown by this function rather than returned.
            If FK01_GetUnyoInfoOne("Menu", "", "COPY_MOTO_PC", m_SrcPc, strErrMsg, "", "", "") < 0 Then
                Exit Try
            End If
            If FK01_GetUnyoInfoOne("Menu", "", "COPY_MOTO_DIR", m_SrcDir, strErrMsg, "", "", "") < 0 Then
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' Restored in Finally, so the logged-in company code comes back even after a failure
            ' or an exception.
            gstrKaiCd = strKaiCd
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function
#End Region

End Module
