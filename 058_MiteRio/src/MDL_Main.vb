' Starts the deposit entry application as a single instance, and holds the module-wide constants,
' settings structures and shared state used by the rest of the program. Main takes a named mutex
' built from the executable path, initialises the common FK01 module, writes a startup log entry,
' runs DepositEntryForm and then finalises FK01. Reference-type fields inside the public
' structures, such as their lists, stay Nothing until Initialize is called on them.
Option Explicit On


Module MDL_Main

#Region "定数定義"

    Public Const C_MSGBOX_TITLE As String = "入金入力"
    Public Const C_PG_ID As String = "D71"

    '伝区コード
    Public Const genmDenkuCd_318 As String = "318"
    Public Const genmDenkuCd_611 As String = "611"
    Public Const genmDenkuCd_617 As String = "617"
    Public Const genmDenkuCd_618 As String = "618"
    Public Const genmDenkuCd_61D As String = "61D"
    Public Const genmDenkuCd_61F As String = "61F"
    Public Const genmDenkuCd_61Y As String = "61Y"
    Public Const genmDenkuCd_61Z As String = "61Z"
    Public Const genmDenkuCd_681 As String = "681"
    Public Const genmDenkuCd_684 As String = "684"
    Public Const genmDenkuCd_687 As String = "687"

#End Region

#Region "変数定義"

    ''' <summary>
    ''' 起動済みチェック確認用オブジェクト
    ''' </summary>
    Private m_mutex As System.Threading.Mutex


    ''' <summary>
    ''' 通貨リスト
    ''' </summary>
    Public CurrencyList As List(Of MDL_FK25.gtypFK25Tuka) = New List(Of MDL_FK25.gtypFK25Tuka)
    ''' <summary>
    ''' Starts at -1, which is outside any List index, until it is set to a position in
    ''' CurrencyList.
    ''' </summary>
    Public g_nTukaIdx_Jpy As Integer = -1

    Public Structure typUriDen
        '売上伝票一覧リスト
        Dim DATA_NO As Integer
        Dim CNTER As Integer

        Sub Initialize()
            DATA_NO = 0
            CNTER = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Carries the search conditions and the selection result from the sales slip list screen.
    ''' Initialize sets the totals to zero and IsOkClick to False, so a fresh selection starts
    ''' empty.
    ''' </summary>
    Public Structure typUriDenSelect
        '選択された売上伝票の検索条件
        Dim Seqsk As CLS_M32_Toksk.gtypToksk
        Dim UriYmd_Fr As String
        Dim UriYmd_To As String
        Dim UriTanCd As String
        Dim TUKA_CD As String       '入力伝票通貨
        Dim SelLst As List(Of typUriDen)

        ''''''''''''''''''''''''''''''''''''''''''''
        '売上伝票一覧画面より
        '選択された売上伝票の売上合計金額（円貨）
        Dim UriGokei_Yen As Decimal
        Dim UriGokei_Gaika As Decimal

        Dim IsOkClick As Boolean

        Sub Initialize()
            Seqsk.Initialize(False)
            UriYmd_Fr = ""
            UriYmd_To = ""
            UriTanCd = ""
            TUKA_CD = ""
            ' A new list object is created on each Initialize, so a copy of the structure taken
            ' earlier keeps its old list.
            SelLst = New List(Of typUriDen)
            SelLst.Clear()
            UriGokei_Yen = 0
            UriGokei_Gaika = 0
            IsOkClick = False
        End Sub
    End Structure
    Public g_UriDenSelect As typUriDenSelect

    '複写元/複写先 得意先情報を保持する変数構造体
    Public Structure typCopySetting
        Dim Old_DATA_NO As Integer
        Dim Old_TOKSK_CD As String
        Dim Old_TOKSK_NM1 As String
        Dim Old_TOKSK_NM2 As String
        Dim Old_SEQSK_CD As String
        Dim New_TOKSK_CD As String
        Dim New_TOKSK_NM1 As String
        Dim New_TOKSK_NM2 As String

        Sub Initialize()
            Old_DATA_NO = 0
            Old_TOKSK_CD = ""
            Old_TOKSK_NM1 = ""
            Old_TOKSK_NM2 = ""
            Old_SEQSK_CD = ""
            New_TOKSK_CD = ""
            New_TOKSK_NM1 = ""
            New_TOKSK_NM2 = ""
        End Sub
    End Structure
    Public g_CopySetting As typCopySetting

    '画面表示項目 設定値
    Public Enum enmSettei_Hyoji
        Hyoji_SYOKI_DENKU_FUR = 0   '入力項目表示 初期値 0:不表示 1:表示
        Hyoji_SYOKI_DENKU_TES = 1   '手数料
        Hyoji_SYOKI_DENKU_GEN = 2   '現品引き当ノ
        Hyoji_SYOKI_DENKU_KOG = 3   '工賃
        Hyoji_SYOKI_DENKU_TEG = 4   '手形
        Hyoji_SYOKI_DENKU_NEB = 5   '値引き
        Hyoji_SYOKI_DENKU_SOU = 6   '相殺
        Hyoji_SYOKI_DENKU_DSI = 7   '代手数料
        Hyoji_SYOKI_DENKU_FAC = 8   'ファクタリング
        ListEnd = 9
    End Enum

    '機能 設定値
    Public Enum enmSettei_Kinou
        Kinou_USE_DENNO_POPUP_HYOJI = 0 '入力前に伝票一覧選択を行う（初期値：無効）
        ListEnd = 1
    End Enum

    ''' <summary>
    ''' Names and values are parallel lists indexed by enum value. For example, Hyoji_ItemName(3) is
    ''' "Hyoji_SYOKI_DENKU_KOG" and Hyoji_ItemValue(3) is its flag, so the Add order must follow the
    ''' enum numbering.
    ''' </summary>
    Public Structure typSettei
        Dim Hyoji_ItemName As List(Of String) 'enmSettei_Hyoji で定義した文字列格納用リスト
        Dim Hyoji_ItemValue As List(Of Boolean)

        Dim Kinou_ItemName As List(Of String)  'enmSettei_Kinou で定義した文字列格納用リスト
        Dim Kinou_ItemValue As List(Of Boolean)
        Dim FromFontSize As Single '前回開いていたウィンドウのFontSize

        Sub Initialize()
            Hyoji_ItemName = New List(Of String)
            Hyoji_ItemValue = New List(Of Boolean)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SYOKI_DENKU_FUR.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SYOKI_DENKU_TES.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SYOKI_DENKU_GEN.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SYOKI_DENKU_KOG.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SYOKI_DENKU_TEG.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SYOKI_DENKU_NEB.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SYOKI_DENKU_SOU.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SYOKI_DENKU_DSI.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SYOKI_DENKU_FAC.ToString)
            ' ListEnd is 9, so the loop runs from 0 to 8 and adds nine True values, one for each
            ' name added above.
            For i As Integer = 0 To enmSettei_Hyoji.ListEnd - 1
                '値の初期化
                Hyoji_ItemValue.Add(True)
            Next

            Kinou_ItemName = New List(Of String)
            Kinou_ItemValue = New List(Of Boolean)
            Kinou_ItemName.Add(enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI.ToString)
            ' ListEnd is 1, so only index 0 is added. It is added as False and then, because 0
            ' equals Kinou_USE_DENNO_POPUP_HYOJI, overwritten with True.
            For ii As Integer = 0 To enmSettei_Kinou.ListEnd - 1
                '値の初期化
                Kinou_ItemValue.Add(False)
                If ii = enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI Then
                    Kinou_ItemValue(ii) = True
                End If
            Next

            FromFontSize = 9.75F
        End Sub
    End Structure
    Public g_Settei As typSettei


#End Region

    '**<summary>
    '** メインメソッド
    '** --------------------------------------------------------------------------------------------------------------------
    '** <para>機能：アプリケーションを起動します。</para>
    '**</summary>
    '** --------------------------------------------------------------------------------------------------------------------
    Public Sub Main()
        Dim strErr As String = ""

        Dim strMutexName As String
        Dim blnAnotherInstance As Boolean = False

        Try
            'Mutexオブジェクトにアプリケーション名を設定
            blnAnotherInstance = False
            ' Mutex names may not contain backslashes except in a Global or Local prefix, so they
            ' are stripped. For example, "C:\Apps" plus "Tool.exe" gives "C:AppsTool.exe". Copies
            ' run from the same folder share one name.
            strMutexName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strMutexName)
            ' A zero timeout makes WaitOne return at once. False means another process already
            ' owns a mutex of this name.
            If m_mutex.WaitOne(0, False) = False Then
                'Mutexを得られなかった場合は、すでに起動していると判断する
                blnAnotherInstance = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            ' The flag is set only after ownership is obtained, so Finally releases the mutex only
            ' when this process holds it. ReleaseMutex on a mutex that is not owned throws.
            blnAnotherInstance = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            '共通モジュール 変数初期化
            FK01.gstrPgID = C_PG_ID
            ' A nonzero return ends startup. Exit Sub still passes through Finally, which shows
            ' strErr if the call filled it and releases the mutex.
            If FK01.FK01_Initialize(True, strErr) <> 0 Then
                Exit Sub
            End If

            FK01.FK01_WriteOpeLog("起動", "")

            ' The form's initial processing leaves DialogResult as Abort on error, so in that case
            ' the form is disposed without being shown.
            Dim objForm As DepositEntryForm = New DepositEntryForm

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

            ' Frame 0 of a StackTrace created here is Main itself, so the message names this
            ' method rather than the one that threw.
            strErr = ex.Message & vbCrLf & vbCrLf & objTrace.GetFrame(0).GetMethod.ToString

        Finally

            ' Errors from the initialisation call and from the Catch block are both shown here, in
            ' one place.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnAnotherInstance Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
