' Starts the supplier registration program with the same single-instance guard, startup and
' shutdown order as the customer program. Its main form is FRM_M42_001. The module declares
' supplier master classes, accounting-link flags, value lists and permission flags for the forms
' to share, and nothing here fills them. Errors from any step end up in one message box shown from
' Finally.
Imports System.Threading

Module MDL_M42_Main
    Public Const C_MSGBOX_TITLE As String = "仕入先登録"
    Public Const C_PG_ID As String = "M42"

    Private m_mutex As Mutex                                '多重起動チェック

    Public m_clsSirsk As CLS_M42_Sirsk                      '仕入先マスタクラス
    Public m_clsSirskBnr As CLS_M41_SirskBnr                '仕入先分類マスタクラス

    Public m_canUseYayoi As Boolean                         '会計ソフト連携(弥生)
    Public m_canUseBugyo_i As Boolean                       '会計ソフト連携(奉行i)
    Public m_canUseDaijin As Boolean                        '会計ソフト連携(大臣)

    Public m_listGaikokuFl As New List(Of MstDef.gtypValList)
    Public m_listSirskSyubetu As New List(Of MstDef.gtypValList)
    Public m_listTaxProcFl As New List(Of MstDef.gtypValList)
    Public m_listTaxHsuFl As New List(Of MstDef.gtypValList)
    Public m_listKngHsuFL As New List(Of MstDef.gtypValList)
    Public m_listTkaSyurui As New List(Of MstDef.gtypValList)
    Public m_listTesuuryoFl As New List(Of MstDef.gtypValList)
    Public m_listSihSiyoKbn As New List(Of MstDef.gtypValList)
    Public m_listSiyoKbn As New List(Of MstDef.gtypValList)
    Public m_listFbFl As New List(Of MstDef.gtypValList)
    Public m_listFbFuriHouFl As New List(Of MstDef.gtypValList)
    Public m_listFbKozaSyu As New List(Of MstDef.gtypValList)
    Public m_listFbTakoFl As New List(Of MstDef.gtypValList)
    Public m_listFbTesuryoFl As New List(Of MstDef.gtypValList)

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
            ' The mutex name comes from the executable's full path with backslashes removed, so
            ' only a second launch from the same folder is refused.
            m_mutex = New Mutex(False, strAppGuid)
            ' WaitOne(0, False) returns at once; False means the mutex is already owned elsewhere.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexGeted = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Nothing is initialized yet, so leaving here needs no FK01_Finalize.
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
            ' A nonzero result from FK01_Initialize exits before this log line, and Finally then
            ' shows strErrMsg if it was filled.
            FK01_WriteOpeLog("起動", "")

            Dim frm As New FRM_M42_001()

            ' Abort set during construction cancels startup, and the form is disposed unshown.
            If frm.DialogResult <> DialogResult.Abort Then
                Application.Run(frm)
            Else
                frm.Dispose()
            End If

            FK01_Finalize()

        Catch ex As Exception
            ' The trace starts at Main, so the message reports Main and not the throwing method.
            Dim st = New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The release happens only when this process took the mutex at startup.
            If blnMutexGeted = True Then m_mutex.ReleaseMutex()

        End Try
    End Sub

End Module
