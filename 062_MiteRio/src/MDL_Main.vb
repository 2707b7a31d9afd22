' Starts the payment-input program (PG ID D81) and holds its shared state: the currency list, the
' purchase vouchers chosen for a payment, the copy source and target supplier data, and the slip
' settings in g_Settei. Main takes a named mutex so that one copy runs per install folder,
' initializes FK01 and writes a start log. It then runs FRM_D81_001 unless the form reports Abort.
' The structures keep reference fields that stay Nothing until their Initialize runs, so each
' global must be initialized or filled before its lists are read.
Option Explicit On


Module MDL_Main

#Region "定数定義"

    Public Const C_MSGBOX_TITLE As String = "支払入力"
    Public Const C_PG_ID As String = "D81"

    '関数戻り値：正常
    Public Const RET_SUCCESS As Integer = 0

    '支払伝区コード
    Public Const gc_strDENKU_310 As String = "310"
    Public Const gc_strDENKU_311 As String = "311"
    Public Const gc_strDENKU_312 As String = "312"
    Public Const gc_strDENKU_313 As String = "313"
    Public Const gc_strDENKU_314 As String = "314"
    Public Const gc_strDENKU_317 As String = "317"
    Public Const gc_strDENKU_318 As String = "318"
    Public Const gc_strDENKU_380 As String = "380"
    Public Const gc_strDENKU_381 As String = "381"
    Public Const gc_strDENKU_383 As String = "383"
    Public Const gc_strDENKU_384 As String = "384"

#End Region

#Region "変数定義"

    ''' <summary>
    ''' 起動済みチェック確認用オブジェクト
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' 通貨リスト
    ''' </summary>
    Public g_TukaLst As List(Of MDL_FK25.gtypFK25Tuka) = New List(Of MDL_FK25.gtypFK25Tuka)
    ''' <summary>
    ''' -1 is never a valid index into g_TukaLst, so it marks the index as not yet set.
    ''' </summary>
    Public g_nTukaIdx_Jpy As Integer = -1

    Public Structure typSirDen
        '仕入伝票一覧リスト
        Dim DATA_NO As Integer
        Dim CNTER As Integer

        Sub Initialize()
            DATA_NO = 0
            CNTER = 0
        End Sub
    End Structure

    ''' <summary>
    ''' In a default instance SelLst and TUKA_CD are Nothing, so Initialize must run before anything
    ''' is added to the list. It also resets both totals and IsOkClick.
    ''' </summary>
    Public Structure gtypSirDenSelect
        '選択された仕入伝票の検索条件
        Dim Sihsk As CLS_M42_Sirsk.gtypSirsk
        Dim TUKA_CD As String       '入力伝票通貨
        Dim SelLst As List(Of typSirDen)

        '仕入伝票一覧画面より選択された仕入伝票の仕入合計金額
        Dim SirGokei_Yen As Decimal
        Dim SirGokei_Gaika As Decimal

        Dim IsOkClick As Boolean

        Sub Initialize()
            Sihsk.Initialize(False)
            TUKA_CD = ""
            SelLst = New List(Of typSirDen)
            SirGokei_Yen = 0
            SirGokei_Gaika = 0
            IsOkClick = False
        End Sub
    End Structure
    Public g_SirDenSelect As gtypSirDenSelect

    '複写元/複写先 仕入先情報を保持する変数構造体
    Public Structure typCopySetting
        Dim Old_DATA_NO As Integer
        Dim Old_SIRSK_CD As String
        Dim Old_SIRSK_NM1 As String
        Dim Old_SIRSK_NM2 As String
        Dim Old_SIHSK_CD As String
        Dim New_SIRSK_CD As String
        Dim New_SIRSK_NM1 As String
        Dim New_SIRSK_NM2 As String

        Sub Initialize()
            Old_DATA_NO = 0
            Old_SIRSK_CD = ""
            Old_SIRSK_NM1 = ""
            Old_SIRSK_NM2 = ""
            Old_SIHSK_CD = ""
            New_SIRSK_CD = ""
            New_SIRSK_NM1 = ""
            New_SIRSK_NM2 = ""
        End Sub
    End Structure
    Public g_CopySetting As typCopySetting

    '画面表示項目 設定値（明細の初期伝区 0:不表示 1:表示）
    Public Enum SteiDef_Hyoji
        Hyoji_SYOKI_DENKU_310 = 0
        Hyoji_SYOKI_DENKU_312 = 1
        Hyoji_SYOKI_DENKU_313 = 2
        Hyoji_SYOKI_DENKU_314 = 3
        Hyoji_SYOKI_DENKU_317 = 4
        Hyoji_SYOKI_DENKU_318 = 5
        ''' <summary>
        ''' ListEnd is not an item. Its value equals the item count (6) and bounds the Initialize
        ''' loop, so a new item goes before it, with ListEnd raised by one.
        ''' </summary>
        ListEnd = 6
    End Enum

    '機能 設定値
    Public Enum SteiDef_Kinou
        Denno_Hyouji_u = 0      '登録時に伝票Noを表示する
        ListEnd = 1
    End Enum

    Public Structure typSettei
        Dim Hyoji_ItemName As List(Of String) 'SteiDef_Hyoji で定義した文字列格納用リスト
        Dim Hyoji_ItemValue As List(Of Boolean)

        Dim Kinou_ItemName As List(Of String)  'SteiDef_Kinou で定義した文字列格納用リスト
        Dim Kinou_ItemValue As List(Of Boolean)
        Dim FromFontSize As Single '前回開いていたウィンドウのFontSize

        ''' <summary>
        ''' Builds parallel lists in which position i holds enum value i. For example, index 2 gets
        ''' the name "Hyoji_SYOKI_DENKU_313" and the value True, so every item starts switched on.
        ''' </summary>
        Sub Initialize()
            Hyoji_ItemName = New List(Of String)
            Hyoji_ItemValue = New List(Of Boolean)
            For i As Integer = 0 To SteiDef_Hyoji.ListEnd - 1
                Hyoji_ItemName.Add(CType(i, SteiDef_Hyoji).ToString)
                Hyoji_ItemValue.Add(True)
            Next

            Kinou_ItemName = New List(Of String)
            Kinou_ItemValue = New List(Of Boolean)
            For i As Integer = 0 To SteiDef_Kinou.ListEnd - 1
                Kinou_ItemName.Add(CType(i, SteiDef_Kinou).ToString)
                Kinou_ItemValue.Add(True)
            Next

            FromFontSize = 9.75F
        End Sub
    End Structure
    Public g_Settei As typSettei

#End Region

    '**<summary>
    '** メインメソッド
    '**</summary>
    <STAThread()>
    Public Sub Main()
        Dim strErr As String = ""

        Dim strMutexName As String
        Dim blnMutexGeted As Boolean = False

        Try
            '多重起動チェック用のミューテックス名を生成
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)
            ' A zero timeout makes WaitOne return at once. False means another process already
            ' owns the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' No message loop is running yet, so Exit Sub is what ends Main. Finally then
                ' skips the release because blnMutexGeted is still False.
                Application.Exit()
                Exit Sub
            End If
            blnMutexGeted = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            '共通モジュール 変数初期化
            FK01.gstrPgID = C_PG_ID
            ' A nonzero result leaves Main before the form is built. Finally still shows strErr
            ' and releases the mutex, but FK01_Finalize is not called.
            If FK01.FK01_Initialize(True, strErr) <> 0 Then
                Exit Sub
            End If

            FK01.FK01_WriteOpeLog("起動", "")

            Dim objForm As FRM_D81_001 = New FRM_D81_001

            '初期処理エラーが発生していた場合、起動しない
            If objForm.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                objForm.Dispose()
            Else
                Application.Run(objForm)
            End If

            '共通モジュール 変数開放
            FK01.FK01_Finalize()

        Catch ex As System.Exception
            Dim objTrace As StackTrace = New StackTrace
            ' Frame 0 of a new StackTrace is Main, so the message names Main rather than the
            ' method that threw.
            strErr = ex.Message & vbCrLf & vbCrLf & objTrace.GetFrame(0).GetMethod.ToString

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnMutexGeted Then
                ' ReleaseMutex runs only after a successful WaitOne, because releasing a mutex
                ' this thread does not own throws.
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
