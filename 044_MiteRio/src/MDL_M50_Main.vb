' Starts the warehouse registration program. It allows only one running copy per executable
' location, then runs the common initialization, shows the main form and runs the common
' finalization. A named Mutex blocks a second copy, and it is released at the end only if this run
' acquired it.
Imports System.Threading

Imports MiteRio.FK01

Module MDL_M50_Main
    Public Const C_MSGBOX_TITLE As String = "倉庫登録"
    Public Const C_PG_ID As String = "M50"


    Private m_mutex As Mutex                                '多重起動チェック
    Public m_clsSouko As CLS_M50_Souko                      'M50_SOUKO用CLS
    Public m_clsHin As CLS_M52_Hin                          'M52_HIN(倉庫別商品)用CLS
    Public m_listSoukoKbn As New List(Of MstDef.gtypValList) '倉庫種類一覧リスト
    Public m_listSiyoKbn As New List(Of MstDef.gtypValList)  '使用区分一覧リスト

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
            m_mutex = New Mutex(False, strAppGuid)
            ' A zero timeout checks ownership without waiting, so a second copy warns and exits at
            ' once.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexGeted = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                blnMutexGeted = True
            End If

            'フォームを生成する前に呼び出す必要がある
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'PG毎に初期化・終了処理の追加・変更を行なってください。
            gstrPgID = C_PG_ID

            '初期化処理・終了処理については共通関数を呼んでいます
            If (FK01_Initialize(True, strErrMsg) <> 0) Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Dim frm As New WarehouseMasterForm()

            ' A form whose DialogResult is already Abort after it is built is disposed without
            ' being shown.
            If frm.DialogResult <> DialogResult.Abort Then
                Application.Run(frm)
            Else
                frm.Dispose()
            End If

            FK01_Finalize()

        Catch ex As Exception
            Dim st = New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' ReleaseMutex throws if this thread does not own the mutex, so it is called only when
            ' WaitOne succeeded.
            If blnMutexGeted = True Then m_mutex.ReleaseMutex()

        End Try
    End Sub

End Module
