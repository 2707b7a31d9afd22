' Entry point of the skip-settings program and home of the state shared with MDL_C11_001: the
' typSkip record and nine lists, one per DEN_BNR_CD category. Main lets only one instance run,
' using a named mutex. It then initializes the FK01 runtime, logs the start, runs
' SkipSettingsForm, finalizes, and shows any error text.
Imports System.Threading

Module MDL_C11_Main

  Private m_mutex As Mutex

  Public Const C_MSGBOX_TITLE As String = "項目スキップ設定"
  Public Const C_PG_ID As String = "C11"

  ''' <summary>
  ''' CHECK_FL holds the value as loaded and CHECK_FL_New holds the edited value; KousinSkip writes
  ''' an item when they differ.
  ''' </summary>
  Public Structure typSkip
    Dim DEN_BNR_CD As String
    Dim KOUMOKU As String
    Dim EDABAN As Integer
    Dim CHECK_FL As String
    Dim HYOUJI_MEI As String
    Dim SIYO_KBN As Integer
    Dim CHECK_FL_New As String
    Public Sub Initialize()
      DEN_BNR_CD = ""
      KOUMOKU = ""
      EDABAN = 0
      CHECK_FL = ""
      CHECK_FL_New = ""
      HYOUJI_MEI = ""
      SIYO_KBN = 1
    End Sub
  End Structure

  ''' <summary>
  ''' GetSkipInfo clears and fills these lists; KousinSkip reads them to save.
  ''' </summary>
  Public m_SkipHtu As New List(Of typSkip)
  Public m_SkipSir As New List(Of typSkip)
  Public m_SkipSha As New List(Of typSkip)
  Public m_SkipMit As New List(Of typSkip)
  Public m_SkipJyu As New List(Of typSkip)
  Public m_SkipUri As New List(Of typSkip)
  Public m_SkipNyk As New List(Of typSkip)
  Public m_SkipNsk As New List(Of typSkip)
  Public m_SkipPrd As New List(Of typSkip)

  <STAThread()>
  Public Sub Main()

    Dim wLogMsg As String = ""
    Dim wMutexName As String
    Dim wMutexFlg As Boolean = False

    Try
      wMutexFlg = False

      ' The name combines the folder and the exe name, so copies in different folders do not block
      ' each other. Backslashes are removed because a backslash in a mutex name is reserved for a
      ' namespace prefix.
      wMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

      m_mutex = New Mutex(False, wMutexName)

      ' A zero timeout returns at once; False means another process already holds the mutex.
      If m_mutex.WaitOne(0, False) = False Then
        wMutexFlg = False
        MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Application.Exit()
      Else
        wMutexFlg = True
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        gstrPgID = C_PG_ID
        If FK01_Initialize(True, wLogMsg) <> 0 Then
          Exit Sub
        End If
        Call FK01_WriteOpeLog("起動", "")

        '初期画面の呼び出し
        Using wfrmMain As New SkipSettingsForm
          ' Checked right after construction: Abort here means the form's construction signalled
          ' that it should not be shown.
          If wfrmMain.DialogResult = DialogResult.Abort Then
          Else
            Application.Run(wfrmMain)
          End If
        End Using

        FK01_Finalize()
      End If
    Catch ex As Exception
      Dim st As StackFrame = (New StackTrace).GetFrame(0)
      wLogMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ToString
    Finally
      If wLogMsg <> "" Then
        MessageBox.Show(wLogMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If

      'mutexを解放する
      If wMutexFlg = True Then
        m_mutex.ReleaseMutex()
      End If
    End Try
  End Sub

End Module
