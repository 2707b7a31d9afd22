' Starts the delivery slip printing program as a single instance. Main takes a named mutex built
' from the executable's path, initializes the shared environment, logs the start, runs the print
' form and then finalizes. The module-level fields hold the print conditions, the processing form
' and the data tables used by other code. The two key arrays follow the same order as the four
' document-title constants.
Option Strict On
Option Explicit On
Option Compare Binary

Imports GrapeCity.Win.Editors
Imports System.Threading
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Module MDL_DL11_Main

    '************************************************************************************************
    '　共通定数
    '************************************************************************************************
    Public Const C_MSGBOX_TITLE = "納品書"

    Public Const C_PG_ID As String = "DL11"

    '　印刷帳票名
    Public Const C_DOCUMENT_TITLE_NOUHIN As String = "納品書"
    Public Const C_DOCUMENT_TITLE_NOUHIN_HIKAE As String = "納品書(控)"
    Public Const C_DOCUMENT_TITLE_SEIKYU As String = "請求書"
    Public Const C_DOCUMENT_TITLE_3REN As String = "３連形式"

#Region "変数定義"

    Public m_Joken As SalesPrintData.Joken = Nothing

    Private m_mutex As System.Threading.Mutex

    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Entries line up by position with m_iniKeyPrinterNm and with the document titles: index 0 is
    ''' the slip, 1 its copy, 2 the invoice and 3 the three-part form.
    ''' </summary>
    Public m_iniKeyInsatuOn() As String = New String() {"ZenkaiInsatuOn_Nouhin",
                                                        "ZenkaiInsatuOn_NouhinHikae",
                                                        "ZenkaiInsatuOn_Seikyu",
                                                        "ZenkaiInsatuOn_3ren"}
    Public m_iniKeyPrinterNm() As String = New String() {"ZenkaiPrinterName_Nouhin",
                                                         "ZenkaiPrinterName_NouhinHikae",
                                                         "ZenkaiPrinterName_Seikyu",
                                                         "ZenkaiPrinterName_3ren"}

#End Region

    Public m_dtDenpyo As DataTable
    Public m_dtPrintOn As DataTable

    Public m_dtMeisai As DataTable

    '****************************************************************************************
    ' 関数名   : Main
    ' 機能説明 : メニュー起動処理
    ' 引数     : なし
    '****************************************************************************************
    <STAThread()>
    Sub Main()
        Dim Ret As Boolean
        Dim Mutex_Name As String
        Dim message As String = ""

        Try
            Ret = False

            ' Backslashes are removed because a mutex name treats them as a namespace separator.
            ' For example, "C:\Tools" & "App" & ".exe" becomes "C:\ToolsApp.exe" and then
            ' "C:ToolsApp.exe".
            Mutex_Name = Replace(My.Application.Info.DirectoryPath() & My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New System.Threading.Mutex(False, Mutex_Name)

            ' A zero timeout makes a second copy fail at once instead of waiting. Ret stays False,
            ' so Finally won't release a mutex this process never owned.
            If m_mutex.WaitOne(0, False) = False Then
                Ret = False
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                Ret = True
            End If

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            gstrPgID = C_PG_ID

            ' Exit Sub still passes through Finally, so the mutex taken above is released.
            If FK01_Initialize(True, message) <> 0 Then
                Exit Sub
            End If

            FK01_WriteOpeLog("起動", "")


            '画面起動
            Using frmDL11_001 As New DeliveryInvoicePrintForm
                ' Checking DialogResult before Run lets a form already marked Abort be disposed
                ' without being shown.
                If frmDL11_001.DialogResult <> DialogResult.Abort Then
                    Application.Run(frmDL11_001)
                End If
            End Using


            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not the method that threw.
            Dim Obj As New System.Diagnostics.StackTrace
            message = ex.Message & vbCrLf & vbCrLf &
                    Obj.GetFrame(0).GetMethod.ToString
        Finally
            '致命的エラー等が発生していれば、メッセージを表示
            If message <> "" Then
                MessageBox.Show(message, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Releasing a mutex the thread does not own would throw, so it is released only after
            ' a successful WaitOne.
            If Ret = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
