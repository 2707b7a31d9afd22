' Starts the program as a single running instance: Main claims a named mutex, runs the shared FK01
' start-up, writes a start log, shows FRM_F03_001 as the main form and then runs the FK01
' shutdown. Any error is kept in strErrMsg and shown once in the Finally block, which also
' releases the mutex only when this process took it.
Imports FarPoint.Win.Spread.CellType
Imports System.Threading


#Region "2.グローバル変数定義(モジュール)"
'-----------------------------------------------------------------------
' タイプ：標準モジュール
' 処理  ：グローバル変数定義(データ型、定数)をする
'-----------------------------------------------------------------------
Module MDL_C22_Main

    '-------------------------------------------------------------------
    'タイトル
    '   MDL_C22_Main
    '機能説明:
    '   グローバル変数定義(データ型、定数)
    '更新履歴:
    '<V1.0.0>       2013/01/31  新規作成
    '-------------------------------------------------------------------

#Region "01.グローバル変数定義(データ型、定数)"
    '-------------------------------------------------------------------
    '機能：グローバル変数定義(データ型、定数)をする
    '引数：なし
    '戻値：なし
    '備考：
    '-------------------------------------------------------------------

    ' 処理件数
    Structure gtypSyoriCnt
        ' 読込件数
        Dim ReadCnt As Integer
        ' (出荷伝票テーブル）書込件数
        Dim WriteCntDen As Integer
        ' (出荷明細テーブル）書込件数
        Dim WriteCntMei As Integer

        ''' <summary>
        ''' Zeroes all three counters so one value can be reused for a new count.
        ''' </summary>
        Public Sub Initialize()
            Me.ReadCnt = 0
            Me.WriteCntDen = 0
            Me.WriteCntMei = 0
        End Sub
    End Structure

    ' メッセージボックスタイトル
    Public Const C_MSGBOX_TITLE As String = "LOT在庫登録"



    ' プログラムID
    Public Const C_PG_ID As String = "F03"

    ' 二重起動をチェックするためのMutexオブジェクト
    Private m_mutex As Mutex

    Public g_clsNYU As StockMovementSlips

    Public g_clsHin As CLS_M52_Hin
    Public g_clsSouko As CLS_M50_Souko

    Public g_NyuSoukoCd As String


    '-------------------------------------------------------------------
    '機能：メイン関数
    '引数：なし
    '戻値：なし
    '説明：主に共通初期処理を行う。
    '-------------------------------------------------------------------
    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim mexName As String
        Dim bolMutexFg As Boolean = False

        Try

            ' 二重起動チェック
            bolMutexFg = False
            ' The directory and file name are joined with no separator and every backslash is
            ' removed, because a backslash in a mutex name is read as a namespace prefix; for
            ' example, C:\Apps with assembly Tool gives C:AppsTool.exe.
            mexName = Replace(My.Application.Info.DirectoryPath &
            My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, mexName)

            ' A zero timeout tests the mutex without blocking, and False means another process
            ' already holds it.
            If m_mutex.WaitOne(0, False) = False Then
                bolMutexFg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE,
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Application.Exit()
                ' Exit Try goes to Finally with bolMutexFg still False, so a mutex this process
                ' never owned is not released.
                Exit Try
            Else
                bolMutexFg = True
            End If


            'アプリケーションの開始
            Application.EnableVisualStyles()
            ' This must run before any window is created.
            Application.SetCompatibleTextRenderingDefault(False)

            ' プログラムID設定
            FK01.gstrPgID = C_PG_ID
            '共通の初期処理
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                ' A nonzero return skips the form, and any text left in strErrMsg is shown by
                ' Finally.
                Exit Try
            End If


            '起動ログを書き込む
            Call FK01.FK01_WriteOpeLog("起動", "")

            '初期起動フォーム
            Dim frmMytest As New FRM_F03_001

            '中止ボタンを押して終了した場合後処理にいかない
            If frmMytest.DialogResult = Windows.Forms.DialogResult.Abort Then
                ' The result is read straight after construction, so an Abort set while building
                ' the form ends without showing it.
                frmMytest.Dispose()
            Else
                Call Application.Run(frmMytest)

            End If
            '共通終了処理
            Call FK01.FK01_Finalize()

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main and not the
            ' method that threw.
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString()
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg,
                C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' 二重起動チェック用Mutex開放
            If bolMutexFg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub
#End Region

End Module
#End Region
