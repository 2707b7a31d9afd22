' Starts the slip-import program as a single instance guarded by a named mutex. It then runs
' common initialisation, writes a start log entry and shows the main form. The common finalisation
' runs only after the form returns. Error text from initialisation or from an exception is shown
' in one message box in Finally. The mutex is released only if it was acquired.
Imports System.Threading

Module MDL_C22_Main

    '共通定数定義
    Public Const C_MSGBOX_TITLE As String = "伝票インポート"
    ''' <summary>
    ''' Copied into FK01.gstrPgID before FK01_Initialize, so the common code sees this program's ID.
    ''' </summary>
    Public Const C_PG_ID As String = "C22"
#Region "共通定数"
    Public m_taisyo As enmTaisyo
    Public m_insCnt As Integer
    Public m_updCnt As Integer
    Public m_arrID As New List(Of Integer)


    ''' <summary>
    ''' Shared list of user-facing error texts; DataDeleteSir appends to it when a lot is in use.
    ''' </summary>
    Public g_Errmsg As New List(Of gtypErrMsg)
    'メインダイアログ
    Public m_frmSyori As FRM_COM09_001 = Nothing
#End Region

    Private m_mutex As Mutex


#Region "Main 処理"
    ''' <summary>
    ''' メイン処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Main()

        Dim ret As Integer
        Dim strMsg As String = ""
        Dim blnMutexSet As Boolean = False

        Try

            '多重起動をさせない
            blnMutexSet = False
            ' Backslashes are removed because the mutex name is built from the install path, and a
            ' backslash in a mutex name is read as a namespace separator.
            Dim mutexName As String = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New Mutex(False, mutexName)

            ' A zero timeout tests the mutex without waiting; a second instance gets the warning
            ' and exits.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexSet = False
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                'ミューテックスを１回取得できた時のみ動作
                blnMutexSet = True

                '　アプリケーションが初めて動作を始める時に実行する処理
                Call Application.EnableVisualStyles()
                Call Application.SetCompatibleTextRenderingDefault(False)

                'プログラムＩＤを設定
                FK01.gstrPgID = C_PG_ID

                '共通部初期処理
                ret = FK01.FK01_Initialize(True, strMsg)
                If ret <> 0 Then
                    ' On failure strMsg holds the reason, and Finally shows it; FK01_Finalize is
                    ' skipped.
                    Exit Try
                End If

                '操作ログ（起動）
                Call FK01.FK01_WriteOpeLog("起動", "")

                Using objMainForm As New FRM_C22_001
                    ' The form can set Abort while it is being built to refuse to open; the
                    ' message loop is not started then.
                    If objMainForm.DialogResult <> Windows.Forms.DialogResult.Abort Then
                        Application.Run(objMainForm)
                    End If
                End Using
                '共通部終了処理
                FK01.FK01_Finalize()

            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                           st.GetMethod().ToString
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Releases only a mutex this process acquired; releasing an unowned mutex would throw.
            If blnMutexSet = True Then
                'ミューテックスを開放する
                m_mutex.ReleaseMutex()
            End If

        End Try


    End Sub

#End Region

#Region "構造体"
    '処理件数カウント用
    Public Structure gtypSyoriCnt
        Dim ReadCnt As Integer
        Dim WriteCnt As Integer
        Public Sub Initialize()
            ReadCnt = 0
            WriteCnt = 0
        End Sub
    End Structure
    'エラーメッセージ用構造体
    Public Structure gtypErrMsg
        Dim strErrMsg As String
        Public Sub Initialize()
            strErrMsg = ""
        End Sub
    End Structure

#End Region

#Region "列挙型"
    Public Enum enmTaisyo
        Order = 0
        Uri
        PurchaseOrder
        Purchase
        ''' <summary>
        ''' EndList equals the number of real members (4 here), so it can serve as a count or a loop
        ''' bound.
        ''' </summary>
        EndList
    End Enum

    Public Enum enmCharactorCode
        shift_JIS = 0
        Utf8
        ''' <summary>
        ''' Here EndList is 2, one past the last encoding.
        ''' </summary>
        EndList
    End Enum

#End Region

End Module
