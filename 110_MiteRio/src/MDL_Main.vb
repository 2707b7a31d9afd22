''' <summary>
''' Runs the entry point of the 入出庫入力 program and holds its display and function settings. Main
''' first takes a named mutex so that a second copy of the program cannot run. It then calls
''' FK01_Initialize, writes the start entry to the operation log, and shows InventoryEntryForm.
''' FK01_Finalize runs only if initialization returned 0. Any error text, whether from
''' initialization or from an exception, is shown in the Finally block before the mutex is released.
''' </summary>
Module MDL_Main

    'MessageBoxのタイトルに指定する文字列
    Public Const C_MSGBOX_TITLE As String = "入出庫入力"

    'Windowsミューテックス
    Private m_mutex As System.Threading.Mutex
    ' プログラムID
    Public Const C_PG_ID = "D41"

    ''' <summary>
    ''' Creating the structure with New leaves its lists as Nothing, so Initialize must be called
    ''' before any list is read.
    ''' </summary>
    Public g_Settei As typSettei = New typSettei       '設定情報

#Region "【設定】"

    Public Enum enmSettei_Hyoji
        Hyoji_TEKIYOU
        Hyoji_SELL_BY_YMD
        Hyoji_IRI_CASE
        Hyoji_JUR
        ListEnd
    End Enum

    Public Enum enmSettei_Kinou
        Kinou_USE_DENNO_POPUP_HYOJI
        ListEnd
    End Enum

    ''' <summary>
    ''' Each name list runs in parallel with its value list, and both are indexed by the enum value.
    ''' </summary>
    Public Structure typSettei

        Public Hyoji_ItemName As List(Of String)
        Public Hyoji_ItemValue As List(Of Boolean)

        Public Kinou_ItemName As List(Of String)
        Public Kinou_ItemValue As List(Of Boolean)

        Public FromFontSize As Single

        Public Sub Initialize()

            '■【表示】
            '項目名
            Hyoji_ItemName = New List(Of String)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_TEKIYOU.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SELL_BY_YMD.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_IRI_CASE.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_JUR.ToString)
            Dim i As Integer
            '設定値
            Hyoji_ItemValue = New List(Of Boolean)
            ' ListEnd equals the number of display items, so this adds four True values, one for
            ' each name added above.
            For i = 0 To CInt(enmSettei_Hyoji.ListEnd) - 1
                Hyoji_ItemValue.Add(True)           '全項目表示
            Next

            '■【機能】
            '項目名
            Kinou_ItemName = New List(Of String)
            Kinou_ItemName.Add(enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI.ToString)
            '設定値
            Kinou_ItemValue = New List(Of Boolean)
            ' enmSettei_Kinou has one item, so this loop makes a single entry, and the i = 0
            ' branch turns it True.
            For i = 0 To CInt(enmSettei_Kinou.ListEnd) - 1
                Kinou_ItemValue.Add(False)          '全項目使用しない
                If i = 0 Then
                    Kinou_ItemValue(i) = True       '伝票№ポップアップを表示を最初のオプションのみtrue
                End If
            Next

            FromFontSize = 9.75

        End Sub

    End Structure

#End Region

    'プログラム開始
    Public Sub Main()

        Dim rtn As String = ""
        Dim strMutexName As String
        Dim mutexGetSuccess As Boolean = False

        Try
            mutexGetSuccess = False
            ' The name is built from the program's directory and exe name with backslashes
            ' removed, because a backslash in a mutex name marks a namespace prefix.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)
            ' A timeout of 0 makes this check return at once, with no waiting on the instance that
            ' already runs.
            If Not m_mutex.WaitOne(0, False) Then
                mutexGetSuccess = False
                '二重起動時メッセージ
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                'ここからプログラムを開始
                mutexGetSuccess = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'プログラムＩＤ保存
                FK01.gstrPgID = C_PG_ID

                '初期処理実行
                If FK01.FK01_Initialize(True, rtn) <> 0 Then
                    ' Leaving here skips the form and FK01_Finalize; rtn, which is assumed to hold
                    ' the error text, is shown in Finally.
                    Exit Try
                End If

                '操作ログ書込
                FK01.FK01_WriteOpeLog("起動", "")

                'メイン画面起動
                Dim f As InventoryEntryForm = New InventoryEntryForm()
                'ロード処理で中断されない場合は処理を続行する
                If f.DialogResult <> DialogResult.Abort Then
                    Application.Run(f)
                Else
                    '中断された場合の処理を行う
                    f.Dispose()
                End If

                '終了処理実行
                FK01.FK01_Finalize()

            End If

            Exit Try

        Catch ex As Exception

            ' The trace is taken in this Catch block, so frame 0 names Main itself, not where the
            ' exception was thrown.
            Dim trace As New System.Diagnostics.StackTrace()
            Dim trace_top As System.Diagnostics.StackFrame = trace.GetFrame(0)
            rtn = ex.Message + vbCrLf + vbCrLf + trace_top.GetMethod.ToString

        Finally

            'エラーの場合、メッセージを出力
            If rtn <> "" Then
                MessageBox.Show(rtn, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'ミューテックスがセットされていればリリース
            If mutexGetSuccess Then
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

    Public m_Mail As FRM_FK27_MAIL.Mail

End Module
