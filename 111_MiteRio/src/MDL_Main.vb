''' <summary>
''' Starts the stocktake entry program as a single instance. Main takes a named mutex without
''' waiting, initializes the shared FK01 environment, logs the start and runs StocktakeEntryForm
''' unless its constructor left DialogResult at Abort. The Finally block shows any text left in
''' strStartupMsg, whether it came from FK01_Initialize or from a caught exception. It releases the
''' mutex only when this process acquired it. The module also holds the settings g_Settei and the
''' search condition m_Joken read by StockTakeData.
''' </summary>
Module MDL_Main
    Public Const C_MSGBOX_TITLE As String = "棚卸入力"
    Public Const C_PG_ID As String = "D51"
    Private m_mutex As System.Threading.Mutex

    Structure typSettei
        '▼OPTION
        Dim Hyoji_ItemName As List(Of String)   'アイテム名称配列
        Dim Hyoji_ItemValue As List(Of Boolean) 'アイテム設定配列
        Dim Kinou_ItemName As List(Of String)   'アイテム名称配列
        Dim Kinou_ItemValue As List(Of Boolean) 'アイテム設定配列

        Dim FromFontSize As Single

        ''' <summary>
        ''' A structure cannot create its lists on its own, so the lists stay Nothing until
        ''' Initialize is called.
        ''' </summary>
        Sub Initialize()
            Me.Hyoji_ItemName = New List(Of String)
            Me.Hyoji_ItemValue = New List(Of Boolean)
            Me.Kinou_ItemName = New List(Of String)
            Me.Kinou_ItemValue = New List(Of Boolean)
            Me.FromFontSize = 9.75
        End Sub
    End Structure
    Public g_Settei As typSettei = Nothing  '設定情報

    ''' <summary>
    ''' The SQL builders in StockTakeData read SoukoCd and DenYmd from this, so it must be filled
    ''' before they are called.
    ''' </summary>
    Public m_Joken As Joken
    '------------------------------------------------------------------------------------
    'メインルーチン
    '------------------------------------------------------------------------------------
    Sub Main()
        Dim strStartupMsg As String = ""
        Dim fileName As String
        Dim blnOpen As Boolean = False

        Try
            blnOpen = False
            ' file name is formed by path + file name
            ' to ensure that the lock is system wide.
            fileName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, fileName)
            ' WaitOne(0) tests ownership without blocking; on False blnOpen stays False, so
            ' Finally never releases a mutex this process does not own.
            If Not m_mutex.WaitOne(0, False) Then
                blnOpen = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                blnOpen = True

                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                FK01.gstrPgID = C_PG_ID
                ' On a nonzero result the form is never built and FK01_Finalize is skipped.
                If FK01.FK01_Initialize(True, strStartupMsg) <> 0 Then
                    Exit Try
                End If

                FK01.FK01_WriteOpeLog("起動", "")

                Dim dlgForm As StocktakeEntryForm = New StocktakeEntryForm
                'システムの中で初期化失敗時は強制的にAbortを返すと決めている
                If dlgForm.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                    Application.Run(dlgForm)    'メニュー・メイン
                Else
                    dlgForm.Dispose()
                End If
                FK01.FK01_Finalize()
            End If
            Exit Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            strStartupMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString
        Finally
            If strStartupMsg <> "" Then
                MessageBox.Show(strStartupMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnOpen Then
                '自分のMutexを解放する.
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
