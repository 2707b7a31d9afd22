' Entry point for the traceability tool: Main allows one running copy per install folder by
' holding a named mutex, runs the common FK01 start-up, logs the start, shows LotTraceForm in a
' message loop, then runs FK01_Finalize. The module also declares the LotInfo record, the Joken
' search conditions and the public m_Joken and m_frmSyori fields as state shared across the
' program. Any exception or start-up message is shown in one place in Finally, which also releases
' the mutex when it was acquired.
Option Explicit On

Imports System.Threading

Module MDL_LZ15_Main
    'メッセージボックスタイトル
    Public Const C_MSGBOX_TITLE As String = "トレーサビリティ"
    'PG_ID
    Public Const C_PG_ID As String = "LZ15"

    '構造体　ロット用
    Public Structure LotInfo
        Public INOUT_YMD As String              '入出庫日
        Public DEN_BNR_CD As String             '伝区CD
        Public DEN_BNR_NM As String             '伝区名
        Public DENKU_RM As String               '伝区略名
        Public SOUKO_RM As String               '倉庫略名
        Public SIRSK_RM As String               '取引先略名
        Public DEN_NO As String                 '伝票NO
        Public DATA_NO As Integer               'データNO
        Public LOT_NO As String                 'ロットNO
        Public LOT_RENBAN As Integer            'ロット連番
        Public HIN_CD As String                 '品CD
        Public SELL_BY_YMD As String            '賞味期限
        Public G_TANKA_FL As String             '外税単価開示区分
        Public BIKOU1 As String                 '備考1
        Public BIKOU2 As String                 '備考2
        Public BIKOU As String                  '備考（ージまとめ）
        Public HIN_RM As String                 '品名
        Public SUR As Decimal                   '数量
        Public JUR As Decimal                   '重量
        Public TANKA As Decimal      　         '単価
        Public KIN As Decimal                   '金額

        ''' <summary>
        ''' String fields of a structure start as Nothing, so Initialize sets them to "" and every
        ''' number to 0.
        ''' </summary>
        Public Sub Initialize()
            INOUT_YMD = ""
            DEN_BNR_CD = ""
            DEN_BNR_NM = ""
            DENKU_RM = ""
            SOUKO_RM = ""
            SIRSK_RM = ""
            DEN_NO = ""
            DATA_NO = 0
            LOT_NO = ""
            LOT_RENBAN = 0
            HIN_CD = ""
            SELL_BY_YMD = ""
            G_TANKA_FL = ""
            BIKOU1 = ""
            BIKOU2 = ""
            BIKOU = ""
            HIN_RM = ""
            SUR = 0
            JUR = 0
            TANKA = 0
            KIN = 0
        End Sub
    End Structure
    '　トレース区分
    Public Enum enmTuiseki
        ''' <summary>
        ''' Values are 0, 1 and 2 in declaration order, so Trace_F is also the default of a new
        ''' Joken.
        ''' </summary>
        Trace_F
        Trace_FE
        Trace_B
    End Enum

    ''' <summary>
    ''' Joken is a structure, so assigning m_Joken to a local variable copies it; changes to the
    ''' copy do not reach this shared field.
    ''' </summary>
    Public m_Joken As Joken = New Joken
    Public Structure Joken
        Public Tuiseki As enmTuiseki
        Public HinCd As String
        Public DenBnrCd As String
        Public SoukoCd As String
        Public KikanFr As String
        Public KikanTo As String
        Public LotNo As String
        Public LotRenban As Integer
        Public TorihikiCd As String

        Public Sub Initiarize()
            Tuiseki = enmTuiseki.Trace_F
            HinCd = ""
            DenBnrCd = ""
            SoukoCd = ""
            KikanFr = ""
            KikanTo = ""
            LotNo = ""
            LotRenban = 0
            TorihikiCd = ""
        End Sub
    End Structure

    '新規表示フォーム
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Held for the whole run and released in Finally only when WaitOne succeeded.
    ''' </summary>
    Private m_mutex As Mutex

    <STAThread()>
    Public Sub Main()
        Dim strMsg As String = ""
        Dim Result As String = Nothing
        Dim Lockflg As Boolean = False

        Try
            Lockflg = False

            '多重起動を禁止する処理
            'Mutex名を決定する
            Result = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            'Mutexオブジェクトを作成する
            m_mutex = New System.Threading.Mutex(False, Result)
            'ミューテックスの所有権を要求する
            If m_mutex.WaitOne(0, False) = False Then
                'すでに起動していると判断する
                Lockflg = False
                ' WaitOne(0) returns at once; False means another process owns the mutex. Its name
                ' is the folder path joined to the exe name with backslashes removed, so C:\Tool
                ' plus LZ15.exe gives C:ToolLZ15.exe, and a copy in another folder is not blocked.
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' No message loop is running yet, so Main simply continues to Finally, where
                ' Lockflg is False and nothing is released.
                Application.Exit()
            Else
                Lockflg = True

                'コントロール関連スタイルを有効にする
                Application.EnableVisualStyles()
                '互換モードで描画しないようにする
                Application.SetCompatibleTextRenderingDefault(False)

                '共通処理の初期処理
                FK01.gstrPgID = C_PG_ID
                ' On a nonzero result FK01_Finalize is skipped, but Finally still shows any text
                ' in strMsg and releases the mutex.
                If FK01.FK01_Initialize(True, strMsg) <> 0 Then
                    Exit Sub
                End If

                '操作ログ出力　起動
                FK01.FK01_WriteOpeLog("起動", "")

                '開始画面表示
                Using frmMenu As LotTraceForm = New LotTraceForm
                    ' If the form's DialogResult is already Abort after construction, the message
                    ' loop is skipped and Using just disposes the form.
                    If frmMenu.DialogResult <> DialogResult.Abort Then
                        Application.Run(frmMenu)
                    End If
                End Using

                '共通処理の終了処理
                FK01.FK01_Finalize()

            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame
            Dim currentMethod As System.Reflection.MethodBase

            '現在のメソッドを取得
            sf = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main rather than
            ' the method that threw.
            currentMethod = sf.GetMethod()

            strMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.ToString
        Finally
            '例外が発生した時はメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If Lockflg = True Then
                ' ReleaseMutex must run on the owning thread, which holds because the same thread
                ' acquired it earlier in Main.
                m_mutex.ReleaseMutex()
            End If

        End Try

    End Sub

End Module
