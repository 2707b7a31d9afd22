' Program entry point and shared state for the journal account-settings tool. Main allows only one
' running instance through a named mutex built from the executable path. It then runs
' FK01_Initialize, logs startup, runs AccountItemForm, calls FK01_Finalize, and releases the
' mutex. The module also holds the five voucher categories in VoucherCategories, indexed by
' DenBnrIdx, together with the current category and item indices that the journal-entry form reads
' when it saves.
Option Strict Off
Imports MiteRio.CLS_C84_Daijin

Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "大臣仕訳科目設定"
    Public Const ProgramId As String = "C84"

    ''' <summary>
    ''' Held in a module field so the mutex stays alive for the whole run and not just inside Main.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex
    Public g_bC84_OkClick As Boolean = False

    Public Enum DenBnrIdx
        Uri = 0
        Purchase = 1
        Receipt = 2
        Payment = 3
        Automatic = 4
    End Enum
    ''' <summary>
    ''' Initialize must run before AccountItems is used, because in a default structure the list is
    ''' Nothing; Initialize(DenBnrIdx.Receipt), for example, sets code "6", name "入金" and a new
    ''' empty list.
    ''' </summary>
    Public Structure gtypDenBnrRec
        Public CategoryCode As String
        Public CategoryName As String
        Public AccountItems As List(Of DaijinAccountItem)
        Public IsEdited As Boolean

        Public Sub Initialize(ByVal PI_DenBnrIdx As DenBnrIdx)
            Select Case PI_DenBnrIdx
                Case DenBnrIdx.Uri
                    Me.CategoryCode = "5"
                    Me.CategoryName = "売上"
                Case DenBnrIdx.Purchase
                    Me.CategoryCode = "1"
                    Me.CategoryName = "仕入"
                Case DenBnrIdx.Receipt
                    Me.CategoryCode = "6"
                    Me.CategoryName = "入金"
                Case DenBnrIdx.Payment
                    Me.CategoryCode = "3"
                    Me.CategoryName = "支払"
                Case DenBnrIdx.Automatic
                    Me.CategoryCode = "9"
                    Me.CategoryName = "自動"
                Case Else
                    Me.CategoryCode = ""
                    Me.CategoryName = ""
            End Select
            Me.AccountItems = New List(Of CLS_C84_Daijin.DaijinAccountItem)
            Me.AccountItems.Clear()

            Me.IsEdited = False


        End Sub

    End Structure
    ''' <summary>
    ''' The bound 4 gives indices 0 through 4, one slot for each DenBnrIdx member.
    ''' </summary>
    Public VoucherCategories(4) As gtypDenBnrRec
    Public g_nDenBnrIdx As DenBnrIdx
    Public g_nKmkLstIdx As Integer

    Public Enum genmTenkiKbn
        Denpyo = 1
        DayGrp = 2
        ToriskGrp = 3
        Total = 4
    End Enum
    Public g_nTenkiKbn As genmTenkiKbn

    Public Sub Main()

        Dim bRet As Boolean = False
        Dim strErrMsg As String = ""
        Dim strMutexName As String
        Dim bMyMutex As Boolean

        Try
            bMyMutex = False
            ' Backslashes are removed because the mutex name must not contain them outside a
            ' namespace prefix; the same executable path always gives the same name.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)

            ' A zero timeout tests ownership without waiting; False means another process already
            ' holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                bMyMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            End If
            bMyMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = ProgramId
            ' Exit Sub still runs Finally, so any error text is shown and the acquired mutex is
            ' released.
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Sub
            End If
            FK01_WriteOpeLog("起動", "")

            Dim MainFrm As AccountItemForm = New AccountItemForm()
            ' The form can set DialogResult to Abort in its constructor to signal failure, in
            ' which case it is disposed and never shown.
            If MainFrm.DialogResult <> DialogResult.Abort Then
                Application.Run(MainFrm)
            Else
                MainFrm.Dispose()
            End If

            FK01_Finalize()

            bRet = True

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
            stkFrame.GetMethod.ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Only the instance that acquired the mutex releases it, because ReleaseMutex throws
            ' when the caller does not own it.
            If bMyMutex Then Call m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
