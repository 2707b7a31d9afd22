' Runs the product registration program and holds module-wide state for its forms: constants,
' value lists created when the module loads, master objects, permission flags and column lists.
' Main takes a named mutex so a second copy started from the same executable path shows a warning
' and exits. It sets the program ID, calls FK01_Initialize, writes a start entry with
' FK01_WriteOpeLog, runs ProductMasterForm and then calls FK01_Finalize. Messages from Initialize
' or from a caught exception are shown in Finally, and the mutex is released only if this process
' acquired it.
Imports System.Threading

Module MDL_M52_Main
    ' ----------------------------------------------------------
    '   定数定義
    ' ----------------------------------------------------------
    '   アプリケーション情報
    Public Const C_MSGBOX_TITLE As String = "商品登録"
    Public Const ProgramId As String = "M52"         ' アプリケーションID

    '   他アプリケーションID
    Public Const C_PGID_UNSOU As String = "M35"     ' 運送会社マスタメンテ
    Public Const C_PGID_SOUFU As String = "M36"     ' 送付先マスタメンテ

    '   構成
    Public Const C_KOUSEI_NASI As String = "関係なし"
    Public Const C_KOUSEI_KANSEI As String = "完成品"
    Public Const C_KOUSEI_SET As String = "セット品"

    ' ------------------------------------------------------------------
    '   変数（外部非公開）
    ' ------------------------------------------------------------------
    Private m_mutex As Mutex

    ' ------------------------------------------------------------------
    '   構造体宣言
    ' ------------------------------------------------------------------
    ' 一覧列項目
    Public Structure typItiranItem
        ''' <summary>
        ''' Dim inside a Structure makes these fields Public, so callers read them directly;
        ''' Initialize just sets both in one call.
        ''' </summary>
        Dim itemId As Integer       ' 項目ID
        Dim itemNm As String        ' 項目名

        '   設定
        Public Sub Initialize(PI_id As Integer, PI_nm As String)
            itemId = PI_id
            itemNm = PI_nm
        End Sub
    End Structure

    ' ------------------------------------------------------------------
    '   変数（外部公開）
    ' ------------------------------------------------------------------
    Public m_listKngHsuFl As New List(Of MstDef.gtypValList)   ' 管理区分(在庫数管理)リスト
    Public m_listKakerituYouhi As New List(Of MstDef.gtypValList)   'リスト
    Public m_listZaikoYouhi As New List(Of MstDef.gtypValList)   'リスト
    Public m_listTanaHou As New List(Of MstDef.gtypValList)   'リスト
    Public m_listGenkaHou As New List(Of MstDef.gtypValList)   'リスト
    Public m_listLotFl As New List(Of MstDef.gtypValList)   'リスト
    Public m_listJurHissuFl As New List(Of MstDef.gtypValList)   'リスト
    Public m_listTankaFl As New List(Of MstDef.gtypValList)   'リスト
    Public m_listGenTankaFl As New List(Of MstDef.gtypValList)   'リスト
    Public m_listZaiTankaFl As New List(Of MstDef.gtypValList)   'リスト
    Public m_listKazeiUri As New List(Of MstDef.gtypValList)   'リスト
    Public m_listKazeiSir As New List(Of MstDef.gtypValList)   'リスト
    Public m_listSiyoKbn As New List(Of MstDef.gtypValList)   'リスト

    ''' <summary>
    ''' These objects are declared without New, so they stay Nothing until other code assigns them.
    ''' </summary>
    Public _product As CLS_M52_Hin
    Public _taxRate As CLS_M01_Kazei                              ' 課税区分マスタ
    Public m_clsSouko As CLS_M50_Souko
    Public _productBanner As ProductClassRepository

    ' 権限
    Public m_kengenHyj As Boolean
    Public m_kengenAdd As Boolean
    Public m_kengenEdt As Boolean
    Public m_kengenDel As Boolean

    '2022.05.03
    Public m_itiranColList As List(Of typItiranItem)
    Public m_itiranColSelect As List(Of typItiranItem)
    Public m_itiranColHyojiOff As List(Of typItiranItem)


    ' ------------------------------------------------------------------
    '   関数定義
    ' ------------------------------------------------------------------
    ' プロジェクトのスタートアップとして設定されているシーンです
    ' -------------------------------------------------------------------------------
    '   機能：  メイン処理
    '
    '   戻値：  なし
    '
    '   備考：
    ' -------------------------------------------------------------------------------
    <STAThread()>
    Public Sub Main()
        Dim StrMessage As String = ""
        Dim strCurProcessFileName As String    ' 現在のプロセスのアプリケーション名
        Dim BlnActivation As Boolean = False

        Try
            BlnActivation = False

            ' ２重起動チェック ' 親プロセスの実行ファイルパス+拡張子を取得
            strCurProcessFileName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' 一応PATHも含めた判定を行う
            m_mutex = New Mutex(False, strCurProcessFileName)
            ' A timeout of 0 tests ownership without blocking, and False means another process
            ' holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then   ' すでに起動している
                BlnActivation = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Control then reaches Finally with BlnActivation still False, so ReleaseMutex is
                ' not called on a mutex this process never owned.
                Application.Exit()
            Else
                ' This is set right after acquiring the mutex so that every later exit path
                ' releases it in Finally, including Exit Sub and exceptions.
                BlnActivation = True

                ' アプリケーションのメインエントリポイントを定義します
                Application.EnableVisualStyles()
                ' This must run before any window is created, which is why it comes before the
                ' form is constructed.
                Application.SetCompatibleTextRenderingDefault(False)

                '-----------------------------------------------------------------------
                ' グローバル変数初期化
                '-----------------------------------------------------------------------
                FK01.gstrPgID = ProgramId     ' アプリケーションID

                '-----------------------------------------------------------------------
                ' 初期処理
                '-----------------------------------------------------------------------
                If FK01.FK01_Initialize(True, StrMessage) <> 0 Then Exit Sub

                '-----------------------------------------------------------------------
                ' アプリケーション・ログ書込み（起動）
                '-----------------------------------------------------------------------
                FK01.FK01_WriteOpeLog("起動", "")

                '-----------------------------------------------------------------------
                ' メイン画面インスタンス生成・表示
                '-----------------------------------------------------------------------
                Dim frm As ProductMasterForm = New ProductMasterForm()
                'DialogResultプロパティが判定前にセットされている場合にオブジェクト破棄
                If frm.DialogResult <> DialogResult.Abort Then
                    ' 起動
                    Call Application.Run(frm)
                Else
                    frm.Dispose()
                End If

                '-----------------------------------------------------------------------
                ' 終了処理
                '-----------------------------------------------------------------------
                FK01.FK01_Finalize()
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not the method that threw, so the
            ' message always names Main.
            Dim sf As StackFrame = (New StackTrace()).GetFrame(0)
            StrMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString()

        Finally
            If StrMessage <> "" Then
                MessageBox.Show(StrMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If BlnActivation Then
                ' The release happens on the same thread that acquired the mutex in WaitOne.
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
