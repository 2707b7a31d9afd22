''' <summary>
''' Starts the deposit transfer program and holds the state shared with the form and MDL_D72_001.
''' Main allows one running copy through a named mutex, initializes FK01 under program ID D72, and
''' logs the start. It then runs DepositTransferForm, unless the new form has set Abort, and
''' finalizes FK01 once the form closes. The module fields hold the data access objects, the
''' selected deposit header, the master records, m_Joken and the deposit list, which the other
''' modules read directly.
''' </summary>
Module MDL_LS01_Main
    Public Const C_MSGBOX_TITLE As String = "入金振替処理"
    Public Const C_PG_ID As String = "D72"
    Private m_mutex As System.Threading.Mutex

    Public m_clsNyk As ReceiptDataAccess                 '入金データ用クラス 
    Public m_clsToksk As CLS_M32_Toksk                '請求先マスタ用クラス
    Public m_clsKaisyu As CLS_M23_Kaisyu                 '回収マスタ用クラス
    
    Public m_NykMoto As ReceiptDataAccess.ReceiptHeader   '選択入金ヘッダ情報
    Public m_Toksk As CLS_M32_Toksk.gtypToksk   '取引先マスタ情報
    Public m_Kaisyu As CLS_M23_Kaisyu.gtypKaisyu    '回収マスタ情報

    Public m_Joken As Joken                      '選択条件情報
    Public m_NykList As New List(Of ReceiptDataAccess.ReceiptHeader)       '入金情報リスト
    
    Public Structure typUriDen
        Dim DATA_NO As Integer
        Dim CNTER As Integer
        Public Sub Initialize()
            DATA_NO = 0
            CNTER = 0
        End Sub
    End Structure

    Public Structure typUriDenSelect
        Dim Seqsk As CLS_M32_Toksk.gtypToksk
        Dim UriYmd_Fr As String
        Dim UriYmd_To As String
        Dim UriTanCd As String
        Dim TUKA_CD As String
        Dim SelLst As List(Of typUriDen)
        Dim UriGokei_Yen As Decimal
        Dim UriGokei_Gaika As Decimal
        Dim IsOkClick As Boolean
        Public Sub Initialize()
            Seqsk.Initialize(False)
            UriYmd_Fr = ""
            UriYmd_To = ""
            UriTanCd = ""
            TUKA_CD = ""
            SelLst = New List(Of typUriDen)
            SelLst.Clear()
            UriGokei_Yen = 0
            UriGokei_Gaika = 0
            IsOkClick = False
        End Sub
    End Structure


    Public Structure typCopySetting
        Dim Old_DATA_NO As Integer
        Dim Old_TOKSK_CD As String
        Dim Old_TOKSK_NM1 As String
        Dim Old_TOKSK_NM2 As String
        Dim Old_SEQSK_CD As String
        Dim Old_DEN_YMD As String
        Dim Old_TAN_CD As String
        Dim Old_TAN_RM As String
        Dim New_TOKSK_CD As String
        Dim New_TOKSK_NM1 As String
        Dim New_TOKSK_NM2 As String
        Dim New_DEN_YMD As String
        Dim New_TAN_CD As String
        Dim New_TAN_RM As String
        Public Sub Initialize()
            Old_DATA_NO = 0
            Old_TOKSK_CD = ""
            Old_TOKSK_NM1 = ""
            Old_TOKSK_NM2 = ""
            Old_SEQSK_CD = ""
            Old_DEN_YMD = ""
            Old_TAN_CD = ""
            Old_TAN_RM = ""
            New_TOKSK_CD = ""
            New_TOKSK_NM1 = ""
            New_TOKSK_NM2 = ""
            New_DEN_YMD = ""
            New_TAN_CD = ""
            New_TAN_RM = ""
        End Sub
    End Structure

    Sub Main()
        Dim MsgTxt As String = ""
        Dim AssemblyName As String
        Dim MtxRet As Boolean = False
        Try
            MtxRet = False
            ' Removing the backslashes keeps the path from being read as a mutex namespace prefix.
            ' Two copies started from the same folder therefore collide, while copies in different
            ' folders do not.
            AssemblyName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, AssemblyName)
            ' A timeout of 0 tests the mutex without waiting. False means another process already
            ' owns it.
            If m_mutex.WaitOne(0, False) = False Then
                MtxRet = False
                'ミューテックスの所得に失敗した場合は、すでに起動していると判断する
                MessageBox.Show("このアプリケーションを複数起動することはできません",
                                 C_MSGBOX_TITLE,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Exclamation)
                'アプリケーションを終了する
                Application.Exit()
            Else

                ' MtxRet records ownership so that Finally releases the mutex only when this
                ' process holds it. ReleaseMutex throws if the mutex is not owned.
                MtxRet = True
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                'プログラムIDの設定
                FK01.gstrPgID = C_PG_ID

                ' Exit Sub on a failed initialization skips FK01_Finalize, but Finally still shows
                ' MsgTxt and releases the mutex.
                If FK01.FK01_Initialize(True, MsgTxt) <> FK01.FK01_INIT_RESULT_DEFINE.FK01_INIT_OK Then
                    Exit Sub
                Else
                    'ログを記録
                    FK01.FK01_WriteOpeLog("起動", String.Empty)

                    Dim fMain As DepositTransferForm = New DepositTransferForm
                    ' The form's constructor can set DialogResult to Abort to cancel startup. The
                    ' form is then disposed without ever being shown.
                    If fMain.DialogResult = Windows.Forms.DialogResult.Abort Then
                        fMain.Dispose()
                    Else
                        Application.Run(fMain)
                    End If
                End If

                FK01.FK01_Finalize()
            End If
        Catch ex As Exception
            Dim StMsgTtl As String
            Dim ST As New StackTrace()
            StMsgTtl = ex.Message & vbCrLf & vbCrLf & ST.GetFrame(0).GetMethod.ToString
            MsgTxt = StMsgTtl

        Finally
            ' MsgTxt may hold the FK01 initialization message or the exception text, and it is
            ' shown only when it is not empty.
            If MsgTxt <> "" Then
                MessageBox.Show(MsgTxt, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If MtxRet Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub
End Module
