''' <summary>
''' Keeps the sales analysis program to one running copy, then drives its startup and shutdown. Main
''' takes a named mutex and sets up FK01, then runs SalesAnalysisForm unless that form signals
''' Abort, and finally tears FK01 down. Any error text is shown in Finally, and the mutex is
''' released only if it was acquired. The module also holds the shared m_Joken criteria and the
''' enums for series data. TabPageManager hides and shows tabs by rebuilding the control's page list
''' from a snapshot taken at construction.
''' </summary>
Module MDL_LU41_Main
    ''' <summary>
    ''' 処理名、メッセージボックスタイトル名
    ''' </summary>
    Public Const C_MSGBOX_TITLE As String = "売上分析表"

    '-------------------------------------------------------------------------------
    ' 【PG-ID】 LU41
    '-------------------------------------------------------------------------------
    ''' <summary>
    ''' プログラムID
    ''' </summary>
    ''' <remarks></remarks>
    Public Const ProgramId As String = "LU41"
    ''' <summary>
    ''' 推移区間の最大月数（実質数+2）
    ''' </summary>
    Public Const C_SUII_KIKAN_TUKISU_MAX As Integer = 24
    ''' <summary>
    ''' 推移一括で表示する行数
    ''' </summary>
    Public Const C_SUII_ONE_ROWS As Integer = 5

    Dim m_mutex As System.Threading.Mutex


    Public m_Joken As CriteriaModule.Joken = Nothing
    Public _reportKind As CriteriaModule.ReportKindType

    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' メイン処理をおこなう
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()>
    Sub Main()
        Dim Msgtext As String = ""
        Dim UsingFlg As Boolean = False

        Try
            UsingFlg = False
            Dim strMutexName As String
            ' The mutex name is the exe's full path with every backslash removed, so only copies
            ' started from the same path collide.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)

            ' A zero timeout makes WaitOne a test that does not wait: False means another process
            ' already owns the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                UsingFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
            Else
                UsingFlg = True

                ''--------------------------------------------------------------------------------
                '' ビジュアルスタイル機能を有効にする（OSがWindowsXP以降の場合）
                ''--------------------------------------------------------------------------------
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)
                ''--------------------------------------------------------------------------------
                '' メインフォーム起動
                ''--------------------------------------------------------------------------------
                FK01.gstrPgID = ProgramId
                ' A nonzero result means setup failed. Exit Try then skips both the form and
                ' FK01_Finalize, and Finally shows Msgtext if it was filled.
                If FK01.FK01_Initialize(True, Msgtext) <> 0 Then
                    Exit Try
                End If
                Using frmMAIN As New SalesAnalysisForm
                    ' The form's constructor can set DialogResult to Abort, which stops the
                    ' program before the message loop starts.
                    If frmMAIN.DialogResult = DialogResult.Abort Then
                    Else
                        Application.Run(frmMAIN)
                    End If
                End Using
                FK01.FK01_Finalize()
            End If
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not the place where the exception was
            ' thrown.
            Msgtext = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If Msgtext <> "" Then
                MessageBox.Show(Msgtext, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' UsingFlg is True only after WaitOne succeeded, and only the owning thread may
            ' release the mutex.
            If UsingFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub


#Region "推移処理系定数"
    Public Enum Suii_DataType
        KonUri = 0
        ThisYearProfit = 1
        ZenUri = 2
        LastYearProfit = 3
        YsnUri = 4
        BudgetProfit = 5
    End Enum
    Public Enum Suii_KoumokuType
        ZenJisseki = 0
        KonJisseki = 1
        ZennenHi = 2
        Target = 3
        TasseiRitu = 4
    End Enum
#End Region

End Module

Public Class TabPageManager
    Private Class TabPageInfo
        Public TabPage As TabPage
        Public Visible As Boolean
        Public Sub New(page As TabPage, v As Boolean)
            Me.TabPage = page
            Me.Visible = v
        End Sub
    End Class

    ''' <summary>
    ''' Holds every page in its original order, along with whether it should be shown.
    ''' </summary>
    Private _tabPageInfos() As TabPageInfo = Nothing
    Private _tabControl As TabControl = Nothing
    Public Sub New(crl As TabControl)
        _tabControl = crl
        ' The snapshot is taken once, so pages added to the control later are not managed.
        ReDim _tabPageInfos(_tabControl.TabPages.Count - 1)
        For i = 0 To _tabControl.TabPages.Count - 1
            _tabPageInfos(i) = New TabPageInfo(_tabControl.TabPages(i), True)
        Next
    End Sub

    ''' <summary>
    ''' The index is a position in the construction-time snapshot, not in the current TabPages.
    ''' Nothing changes when the page already has the requested visibility.
    ''' </summary>
    Public Sub ChangeTabPageVisible(index As Integer, v As Boolean)
        If _tabPageInfos(index).Visible <> v Then
            _tabPageInfos(index).Visible = v
            _tabControl.SuspendLayout()
            ' Clearing the pages and re-adding the visible ones in snapshot order keeps their
            ' original order.
            _tabControl.TabPages.Clear()
            For i = 0 To _tabPageInfos.Length - 1
                If _tabPageInfos(i).Visible Then
                    _tabControl.TabPages.Add(_tabPageInfos(i).TabPage)
                End If
            Next
            _tabControl.ResumeLayout()
        End If
    End Sub
End Class
