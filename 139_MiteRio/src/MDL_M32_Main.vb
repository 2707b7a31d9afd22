' Starts the customer registration program. It refuses to run while another process holds a mutex
' named after this executable's path. It then runs FK01_Initialize, logs the start, shows the main
' form, and calls FK01_Finalize when the form closes. The mutex is held for the whole run and
' released in Finally only if it was acquired. The module also declares state shared by the
' program's forms (master classes, accounting-link flags, value lists and permission flags), but
' nothing here fills it.
Imports System.Threading

Module MDL_M32_Main
    Public Const C_MSGBOX_TITLE As String = "得意先登録"
    Public Const C_PG_ID As String = "M32"

    ''' <summary>
    ''' This mutex is kept for the whole run so that a second launch of the same executable fails
    ''' its WaitOne.
    ''' </summary>
    Private m_mutex As Mutex                                '多重起動チェック

    Public m_clsToksk As CLS_M32_Toksk                      '得意先マスタクラス
    Public m_clsTokskBnr As CLS_M31_TokskBnr                '得意先分類マスタクラス
    Public m_clsKaisyu As CLS_M23_Kaisyu                    '回収マスタクラス

    Public m_canUseYayoi As Boolean                         '会計ソフト連携(弥生)
    Public m_canUseBugyo_i As Boolean                       '会計ソフト連携(奉行i)
    Public m_canUseDaijin As Boolean                        '会計ソフト連携(大臣)
    Public m_canUseUnsou As Boolean                         '運送
    Public m_canUseSoufu As Boolean                         '送付先

    Public m_listGaikokuFl As New List(Of MstDef.gtypValList)   '外国フラグリスト
    Public m_listTokskSyubetu As New List(Of MstDef.gtypValList)   '特殊得意先種別リスト
    Public m_listTaxProcFl As New List(Of MstDef.gtypValList)   '消費税請求時リスト
    Public m_listTaxHsuFl As New List(Of MstDef.gtypValList)   '得意先消費税端数リスト
    Public m_listKngHsuFl As New List(Of MstDef.gtypValList)   '得意先金額端数リスト
    Public m_listTkaSyurui As New List(Of MstDef.gtypValList)   '得意先単価種類リスト
    Public m_listNhnPrnFl As New List(Of MstDef.gtypValList)   '納品書印字リスト
    Public m_listSekPrnFl As New List(Of MstDef.gtypValList)   '請求書印字リスト
    Public m_listGaiJyuPrnFl As New List(Of MstDef.gtypValList)   '外国請求書印字リスト
    Public m_listTesuuryoFl As New List(Of MstDef.gtypValList)   '請求口座手数料区分リスト
    Public m_listSeqSiyoKbn As New List(Of MstDef.gtypValList)   '得意先使用区分(シーケンス用)リスト
    Public m_listSiyoKbn As New List(Of MstDef.gtypValList)   '得意先使用区分リスト
    Public m_listJidoHikiKozaFl As New List(Of MstDef.gtypValList)   '自動引落口座リスト
    Public m_listJidoKozaSyu As New List(Of MstDef.gtypValList)   '自動引落口座種別リスト

    Public m_kengenHyj As Boolean                             '権限(表示)
    Public m_kengenAdd As Boolean                             '権限(追加)
    Public m_kengenEdt As Boolean                             '権限(編集)
    Public m_kengenDel As Boolean                             '権限(削除)


    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""    '関数からのエラーメッセージ返り値用
        Dim strAppGuid As String        '多重起動チェック用
        Dim blnMutexGeted As Boolean    '多重起動チェック用

        Try
            blnMutexGeted = False

            '多重起動チェック用のミューテックス名を生成
            strAppGuid = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            ' The name is folder plus assembly name plus ".exe" with backslashes removed, for
            ' example "C:\App" and "M32" give "C:AppM32.exe", so copies in different folders get
            ' different names.
            m_mutex = New Mutex(False, strAppGuid)
            ' A timeout of 0 only tests the mutex without waiting; False means another process
            ' owns it.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexGeted = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Finally still runs, but skips ReleaseMutex because blnMutexGeted is False here.
                Exit Sub
            Else
                blnMutexGeted = True
            End If

            'フォームを生成する前に呼び出す必要がある
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            '初期化処理・終了処理については共通関数を呼んでいます
            If (FK01_Initialize(True, strErrMsg) <> 0) Then Exit Sub
            ' This line is reached only when initialization returned 0; on a nonzero result Exit
            ' Sub skips FK01_Finalize, and Finally shows any strErrMsg it set.
            FK01_WriteOpeLog("起動", "")

            Dim frm As New CustomerEntryForm()

            ' A form whose constructor left DialogResult at Abort is disposed without ever being
            ' shown.
            If frm.DialogResult <> DialogResult.Abort Then
                Application.Run(frm)
            Else
                frm.Dispose()
            End If

            ' This runs after Application.Run returns; an exception thrown earlier skips it.
            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is Main itself, so the message names this module
            ' and Main rather than the method that threw.
            Dim st = New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If blnMutexGeted = True Then m_mutex.ReleaseMutex()

        End Try
    End Sub

End Module
