' Starts the program as a single instance, sets up the data module under this program's ID, shows
' the settings form until it closes, then finalizes the data module. It also holds the state
' shared with other modules: the current slip category, item index and grouping, and one
' slip-category record per DenBnrIdx value. Main keeps a fixed order: mutex check, visual styles,
' FK01 setup, operation log, form run, FK01 teardown. The mutex is released in Finally only when
' this process acquired it.
Imports System.Threading
Imports BugyoTaxJudge.gtypYukoJudge
Imports JournalMaster.JournalEntry
Imports LornefenCmnHB.CLS_Excel_Ctrl
Imports System.Diagnostics
Imports FarPoint.Win.Spread

''' <summary>メインモジュール</summary>
Friend Module MDL_Main
  '**********************************************************
  '   定数宣言
  '**********************************************************
  Public Const C_MSGBOX_TITLE As String = "奉行仕訳科目設定"

  Public Const C_PG_ID As String = "C83"
  Private m_mutex As System.Threading.Mutex    '起動している実行ファイルを調べる

  '伝票分類種別
  Public Enum DenBnrIdx
    Uri = 0                 '売上
    Purchase = 1            '仕入
    Receipt = 2             '入金
    Payment = 3             '支払
    Automatic = 4           '自動
  End Enum

  '取引区分
  Public Enum genmTenkiKbn
    Denpyo = 1
    DayGrp = 2
    ToriskGrp = 3
    Total = 4
  End Enum

  Public g_nDenBnrIdx As DenBnrIdx          '現在表示している伝票分類項目
  Public g_nKmkLstIdx As Integer            '現在表示している科目インデックス

  Public g_nTenkiKbn As genmTenkiKbn        '現在表示している取引区分

  ''' <summary>
  ''' The upper bound CInt(Automatic) = 4 gives five elements, indexed 0 to 4, one per DenBnrIdx
  ''' value. Their strings and lists stay Nothing until Initialize is called on each.
  ''' </summary>
  Public DenBnrRecords(CInt(DenBnrIdx.Automatic)) As gtypDenBnrRec

  ''' <summary>伝票分類レコード構造</summary>
  Structure gtypDenBnrRec
    ''' <summary>伝票分類コード</summary>
    Public DEN_BNR_CD As String
    ''' <summary>伝票分類名</summary>
    Public DEN_BNR_NM As String
    ''' <summary>科目リスト</summary>
    Public KmkLst As List(Of JournalMaster.JournalEntry)
    Public EdtFlg As Boolean

    ''' <summary>伝票分類Struct初期化ルーチン</summary>
    ''' <param name="PI_DenBnrIdx">伝票分類種別</param>
    Public Sub Initialize(ByVal PI_DenBnrIdx As DenBnrIdx)
      ' A value outside the enum leaves code and name blank.
      Select Case PI_DenBnrIdx
        Case DenBnrIdx.Uri
          DEN_BNR_CD = "5"
          DEN_BNR_NM = "売上"
        Case DenBnrIdx.Purchase
          DEN_BNR_CD = "1"
          DEN_BNR_NM = "仕入"
        Case DenBnrIdx.Receipt
          DEN_BNR_CD = "6"
          DEN_BNR_NM = "入金"
        Case DenBnrIdx.Payment
          DEN_BNR_CD = "3"
          DEN_BNR_NM = "支払"
        Case DenBnrIdx.Automatic
          DEN_BNR_CD = "9"
          DEN_BNR_NM = "自動"
        Case Else
          DEN_BNR_CD = ""
          DEN_BNR_NM = ""
      End Select
      KmkLst = New List(Of JournalMaster.JournalEntry)
      KmkLst.Clear()
      EdtFlg = False
    End Sub
  End Structure

  Public g_bC83_OkClick As Boolean = False

  ''' <summary>アプリケーションのエントリポイント</summary>
  <STAThread>
  Public Sub Main()

    ' 予期せぬエラーメッセージ初期化
    Dim strExpMsg As String = ""
    Dim strRet As String
    Dim bMtxGetFlg As Boolean = False

    Try
      ''//============================================================
      ''// 起動している実行ファイルを調べる
      ''//============================================================
      bMtxGetFlg = False

      ''// アセンブリ情報
      strRet = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

      ''// ミューテックスオブジェクトの作成
      m_mutex = New System.Threading.Mutex(False, strRet)

      ''// ミューテックスの所有権を要求する
      ''// タイムアウト時間を指定しているためTrueかFalseが返される
      If m_mutex.WaitOne(0, False) = False Then
        bMtxGetFlg = False
        MessageBox.Show("このアプリケーションを複数起動することはできません",
                      C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        '' アプリケーションを終了
        Application.Exit()

      Else
        bMtxGetFlg = True
        '' Windows XPスタイルの有効化
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

        '' データモジュールのPG-ID設定
        FK01.gstrPgID = C_PG_ID
        ' A nonzero result ends Main early, but Finally still runs: it releases the mutex and
        ' shows strExpMsg if it is not empty.
        If FK01.FK01_Initialize(True, strExpMsg) <> 0 Then
          Exit Sub
        End If

        FK01.FK01_WriteOpeLog("起動", "")
        ''//============================================================
        ''// メインフォーム起動
        ''//============================================================
        Dim gTopForm As SettingsForm
        gTopForm = New SettingsForm

        '中断による終了の場合は破棄する
        If gTopForm.DialogResult <> DialogResult.Abort Then
          ' The form's construction may already have set DialogResult to Abort. In that case the
          ' form is disposed without ever being shown.
          Application.Run(gTopForm)

        Else
          gTopForm.Dispose()
        End If

        ' This is skipped when an exception escapes, since the Catch does not call it.
        FK01.FK01_Finalize()
      End If

    Catch ex As Exception
      Dim sTrace As StackTrace = New StackTrace
      ' Frame 0 of a StackTrace created here is Main itself, so the message names Main rather than
      ' the method that threw.
      Dim sFrame As StackFrame = sTrace.GetFrame(0)
      strExpMsg = ex.Message + vbCrLf + vbCrLf + sFrame.GetMethod.ToString

    Finally
      If strExpMsg <> "" Then
        MessageBox.Show(strExpMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
      ' ReleaseMutex throws when the mutex is not owned, so it is guarded by the flag that is set
      ' only after WaitOne succeeds.
      If bMtxGetFlg Then
        m_mutex.ReleaseMutex()
      End If
    End Try
  End Sub
End Module
