' Starts the application and lets only one copy of it run at a time. A named mutex is claimed
' before anything else, and a flag records whether it was acquired so the Finally block releases
' it only then. After the shared FK01 routines are initialized and the start is logged, the main
' form runs as the message loop and FK01 is finalized. The module also holds the enums, the
' five-entry voucher banner array and the flags shared with the forms.
Imports System.Threading

Module MDL_Main

    ' *********************************************************************************
    '　機能：主メイン処理
    '
    '　戻値：なし
    '
    '　備考：ここから起動
    '
    ' *********************************************************************************
    Public Const C_MSGBOX_TITLE As String = "弥生仕訳科目設定"

    Public Const ProgramId As String = "C81"

    Dim m_mutex As System.Threading.Mutex

    <STAThread>
    Public Sub Main()

        Dim W_ERR_MSG As String = ""
        Dim W_MutexName As String

        Dim W_WaitFlg As Boolean = False

        Try

            W_WaitFlg = False

            ' The mutex name is the exe's full path with every backslash removed, because a
            ' backslash in a kernel object name is read as a namespace separator. Copies started
            ' from different folders get different names and do not block each other.
            W_MutexName = Replace(
              My.Application.Info.DirectoryPath &
              My.Application.Info.AssemblyName & ".exe", "\", "")

            m_mutex = New System.Threading.Mutex(False, W_MutexName)

            ' A zero timeout makes WaitOne return at once. False means another process already
            ' owns the mutex.
            If Not m_mutex.WaitOne(0, False) Then

                W_WaitFlg = False

                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                Exit Sub
            End If

            ' The flag is set only after ownership is confirmed, since ReleaseMutex on a mutex
            ' this thread does not own throws.
            W_WaitFlg = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = ProgramId

            ' 初期処理
            If FK01.FK01_Initialize(True, W_ERR_MSG) <> 0 Then
                ' Leaving here still runs the Finally block, so any message the initializer put in
                ' W_ERR_MSG is shown and the mutex is released.
                Exit Sub
            End If

            ' 起動ログ
            FK01.FK01_WriteOpeLog("起動", "")

            ' フォーム起動
            Dim FRM_C81_001 As FRM_C81_001 = New FRM_C81_001
            ' If the form's DialogResult is already Abort right after it is constructed, the form
            ' is disposed without entering the message loop.
            If FRM_C81_001.DialogResult <> DialogResult.Abort Then
                Application.Run(FRM_C81_001)
            Else
                FRM_C81_001.Dispose()
            End If

            ' 終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 is Main itself, so the message names this method rather than the place that
            ' threw.
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            W_ERR_MSG = ex.Message & vbCrLf & vbCrLf &
                                sf.GetMethod.ToString

        Finally
            If W_ERR_MSG <> "" Then
                MessageBox.Show(W_ERR_MSG, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If W_WaitFlg Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

#Region "PUBLIC変数"
    ' 伝票バナー区分
    Public Enum DenBnrIdx
        Uri             ' 0:売上
        Purchase        ' 1:仕入
        Receipt         ' 2:入金
        Payment         ' 3:支払
        Automatic       ' 4:自動
    End Enum 'DenBnrIdx

    ' 伝票バナー（5固定）
    Public Structure gtypDenBnrRec
        Dim VoucherBannerCode As String
        Dim VoucherBannerName As String
        Dim AccountList As List(Of YayoiJournalRepository.YayoiJournalRecord)
        ' 変更チェック用
        Dim EditedFlag As Boolean
        ' 初期化メソッド
        Public Sub Initialize(ByVal PI_DenBnrIdx As DenBnrIdx)
            ' The banner codes do not follow the enum order. For example, Uri (0) gets "5" and
            ' Receipt (2) gets "6", so nothing may assume code = index.
            Select Case PI_DenBnrIdx
                Case DenBnrIdx.Uri
                    VoucherBannerCode = "5"
                    VoucherBannerName = "売上"
                Case DenBnrIdx.Purchase
                    VoucherBannerCode = "1"
                    VoucherBannerName = "仕入"
                Case DenBnrIdx.Receipt
                    VoucherBannerCode = "6"
                    VoucherBannerName = "入金"
                Case DenBnrIdx.Payment
                    VoucherBannerCode = "3"
                    VoucherBannerName = "支払"
                Case DenBnrIdx.Automatic
                    VoucherBannerCode = "9"
                    VoucherBannerName = "自動"
                Case Else
                    VoucherBannerCode = ""
                    VoucherBannerName = ""
            End Select
            ' Each entry gets its own new list. Copying the structure copies only the list
            ' reference, so copies share it.
            AccountList = New List(Of YayoiJournalRepository.YayoiJournalRecord)()
            AccountList.Clear()
            EditedFlag = False
        End Sub
    End Structure

    ''' <summary>
    ''' Upper bound 4 gives five slots, indexed 0 to 4 by DenBnrIdx.
    ''' </summary>
    Public _voucherBanners(4) As gtypDenBnrRec
    Public g_nDenBnrIdx As DenBnrIdx
    Public g_nKmkLstIdx As Integer

    ' 転記区分        ※項目の並び順と一致させる
    Public Enum genmTenkiKbn
        ''' <summary>
        ''' Values start at 1, not 0, and must keep matching the order of the items they are
        ''' selected from.
        ''' </summary>
        Denpyo = 1      ' 1:伝票（明細）
        DayGrp = 2      ' 2:日別集計（集計）
        ToriskGrp = 3   ' 3:取引先別集計（集計）
        Total = 4       ' 4:借方貸方科目集計（集計）
    End Enum

    Public g_nTenkiKbn As genmTenkiKbn

    '  複合仕訳Okボタン押下フラグ
    Public g_bC81_OkClick As Boolean = False

#End Region

End Module
