''' <summary>
''' Starts the summary-table program as a single instance. It takes a named mutex built from the
''' executable's folder and name without waiting, and a second launch only shows a warning and
''' exits. When the mutex is held, Main sets the program ID, runs the shared FK01 initialisation,
''' logs start-up, runs TotalSummaryForm as the main window and then calls FK01_Finalize. Any error
''' text is shown once in the Finally block, which also releases the mutex only if it was acquired.
''' </summary>
Module MDL_LU42_Main
    Public Const C_MSGBOX_TITLE As String = "合計集計表"

    '起動PGのID
    Public Const C_PG_ID As String = "LU42"
    '二重起動回避用のMutex
    Private m_mutex As System.Threading.Mutex

    Public m_frmSyori As FRM_COM09_001 = Nothing
    Public m_jokenNo As Integer
    Public m_joken As Joken

    Public m_tyohyoList As New List(Of TyohyoSyurui)

    <STAThread>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim blnMutex As Boolean = False

        Try
            blnMutex = False

            Dim strMutex As String
            ' Backslashes are dropped because a backslash in a kernel object name is reserved as a
            ' namespace separator. The folder and assembly name are joined with no separator, so
            ' folder C:\App with assembly Prog gives C:AppProg.exe.
            strMutex = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutex)
            ' A zero timeout makes this an immediate test: False means another process already
            ' owns the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                '2重起動の場合、アプリケーションを終了する
                blnMutex = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
            Else
                blnMutex = True

                '共通処理
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)

                '初期処理
                gstrPgID = C_PG_ID
                ' A nonzero result ends start-up. Exit Sub still passes through Finally, so any
                ' text left in strErrMsg is shown and the mutex is released.
                If FK01_Initialize(True, strErrMsg) <> 0 Then
                    Exit Sub
                End If

                FK01_WriteOpeLog("起動", "")

                Using MDIParentFK01 As New TotalSummaryForm
                    ' The form is run only if its DialogResult is not already Abort once it has
                    ' been constructed.
                    If MDIParentFK01.DialogResult <> DialogResult.Abort Then
                        Application.Run(MDIParentFK01)
                    End If
                End Using

                FK01_Finalize()
            End If

        Catch ex As Exception
            ' Frame 0 of a freshly created stack trace is Main itself, so the message names this
            ' method rather than the place the exception was thrown.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Release happens only when WaitOne succeeded, because releasing a mutex this thread
            ' does not own throws.
            If blnMutex Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 帳票出力で使用する構造体
    ''' </summary>
    Public Structure typKinouInfo
        Public PGID As String               'プログラムID
        Public TAN_CD As String
        Public UNYO_KEY As String           'キー
        Public KEY_NM As String             'キー名称
        Public CAPTION As String            'キャプション
        Public UNYO_VAL As String           '運用区分値
        Public HENKO_OK As Boolean          '区分値変更可
        Public HYOJI_OK As Boolean          '表示する
        Public UNYO_VAL_New As String       '運用区分値(new)
        Public BIKOU_1 As String            '備考
        Public BIKOU_2 As String            '備考
        Public BIKOU_3 As String            '備考

        ''' <summary>
        ''' 設定処理
        ''' </summary>
        Public Sub SetItem(ByVal PI_TanCd As String, ByVal PI_PGID As String, ByVal PI_Key As String, ByVal PI_KeyNm As String, ByVal PI_Val As String, ByVal PI_HenkoOk As Integer, ByVal PI_HyojiOk As Integer, Optional ByVal PI_Bikou1 As String = "", Optional ByVal PI_Bikou2 As String = "", Optional ByVal PI_Bikou3 As String = "")

            ' Fills every field except CAPTION. UNYO_VAL_New starts equal to UNYO_VAL, and each
            ' flag becomes True only for the value 1, so 0, 2 or -1 all give False.
            TAN_CD = PI_TanCd
            PGID = PI_PGID
            KEY_NM = PI_KeyNm
            UNYO_KEY = PI_Key
            UNYO_VAL = PI_Val
            UNYO_VAL_New = PI_Val
            If PI_HenkoOk = 1 Then
                HENKO_OK = True
            Else
                HENKO_OK = False
            End If
            If PI_HyojiOk = 1 Then
                HYOJI_OK = True
            Else
                HYOJI_OK = False
            End If
            BIKOU_1 = PI_Bikou1
            BIKOU_2 = PI_Bikou2
            BIKOU_3 = PI_Bikou3

        End Sub

        ''' <summary>
        ''' 構造体コピー処理
        ''' </summary>
        Public Sub CopyItem(ByRef PI_Unyo As FK01.gtypUnyoInfo)

            ' The source is only read. UNYO_VAL_New is reset to the source's UNYO_VAL, as in
            ' SetItem.
            TAN_CD = PI_Unyo.TAN_CD
            PGID = PI_Unyo.PGID
            KEY_NM = PI_Unyo.KEY_NM
            UNYO_KEY = PI_Unyo.UNYO_KEY
            UNYO_VAL = PI_Unyo.UNYO_VAL
            UNYO_VAL_New = PI_Unyo.UNYO_VAL
            HENKO_OK = PI_Unyo.HENKO_OK
            HYOJI_OK = PI_Unyo.HYOJI_OK
            BIKOU_1 = PI_Unyo.BIKOU_1
            BIKOU_2 = PI_Unyo.BIKOU_2
            BIKOU_3 = PI_Unyo.BIKOU_3

        End Sub
    End Structure

End Module
