' Starts the 売上入力 program (id D11) and holds the module-level values its forms share: text
' hand-off strings, the tax processing flag, the copy setting, per-rate totals and the display and
' function settings. Main allows one instance per executable path through a named mutex. It then
' initializes FK01, logs start-up and runs FRM_D11_001 unless that form already reports Abort.
' Dialogs such as FRM_D11_009 and FRM_D11_011 exchange data through g_nTaxProcFl and g_Settei.
' Error text from initialization or an exception is shown once in Finally, after which an acquired
' mutex is released.
Imports System.Threading

Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "売上入力"
    Public Const C_PG_ID As String = "D11"

    Private m_mutex As Mutex                                '多重起動チェック

    Public g_sMemo As String = ""                           'メモ入力（FRM_D11_002）との受け渡し
    Public g_sShipVia As String = ""                        'Ship Via 入力との受け渡し
    Public g_sVessel As String = ""                         'Vessel 入力との受け渡し

    Public g_nSimeType As FKDef.genmSimeType                '得意先の締日種別
    Public g_nTaxProcFl As FKDef.genmTaxProcFl              '伝票の税処理区分（税処理区分変更との受け渡し）

    '伝票複写の設定：Old_ は複写元、New_ は複写先の得意先
    Public Structure typCopySetting
        ''' <summary>
        ''' Old_SEQSK_CD exists only on the source side; no New_ counterpart is kept.
        ''' </summary>
        Public Old_DATA_NO As Integer                       '複写元 data_no
        Public Old_TOKSK_CD As String                       '複写元 得意先ｺｰﾄﾞ
        Public Old_TOKSK_NM1 As String                      '複写元 得意先名1
        Public Old_TOKSK_NM2 As String                      '複写元 得意先名2
        Public Old_SEQSK_CD As String                       '複写元 請求先ｺｰﾄﾞ
        Public Old_TAX_PROC_FL As FKDef.genmTaxProcFl       '複写元 税処理区分
        Public Old_GENKAKE_FL As FKDef.genmGenKakeFl        '複写元 現掛区分

        Public New_TOKSK_CD As String                       '複写先 得意先ｺｰﾄﾞ
        Public New_TOKSK_NM1 As String
        Public New_TOKSK_NM2 As String
        Public New_TAX_PROC_FL As FKDef.genmTaxProcFl
        Public New_GENKAKE_FL As FKDef.genmGenKakeFl

        ''' <summary>
        ''' Gives strings "" instead of the Nothing left by g_CopySetting = Nothing, including
        ''' Old_SEQSK_CD. It also sets the flags explicitly to Nasi and Kake.
        ''' </summary>
        Public Sub Initialize()
            Old_DATA_NO = 0
            Old_TOKSK_CD = ""
            Old_TOKSK_NM1 = ""
            Old_TOKSK_NM2 = ""
            Old_SEQSK_CD = ""
            Old_TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi
            Old_GENKAKE_FL = FKDef.genmGenKakeFl.Kake

            New_TOKSK_CD = ""
            New_TOKSK_NM1 = ""
            New_TOKSK_NM2 = ""
            New_TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi
            New_GENKAKE_FL = FKDef.genmGenKakeFl.Kake
        End Sub
    End Structure

    Public g_CopySetting As typCopySetting = Nothing

    '税率・課税区分ごとの集計
    Public Structure typTotalByZeirit
        ''' <summary>
        ''' Dim members of a Structure are Public. Each list entry is a value, so FRM_D11_005 and
        ''' FRM_D11_006 copy a row out, set IKKATUZEI or KIN_Neb, and store it back.
        ''' </summary>
        Dim ZEIRIT As Decimal
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim HasuuZei As Decimal

        Dim KIN_Neb As Decimal                              '値引
        Dim ZEIOFF_Neb As Decimal
        Dim ZEI_Neb As Decimal

        Public Sub Initialize()
            ZEIRIT = 0
            KAZEI_CD = ""
            KAZEI_RM = ""
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            HasuuZei = 0
            KIN_Neb = 0
            ZEIOFF_Neb = 0
            ZEI_Neb = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Starts empty. With no rows, the Count function given to the tax and discount dialogs returns
    ''' 0.
    ''' </summary>
    Public g_TotalByZeirit As List(Of typTotalByZeirit) = New List(Of typTotalByZeirit)

    '設定項目（運用情報のキーは項目名）
    Public Structure typSettei
        Public Hyoji_ItemName As List(Of String)
        Public Hyoji_ItemValue As List(Of Boolean)
        Public Kinou_ItemName As List(Of String)
        Public Kinou_ItemValue As List(Of Boolean)
        Public FromFontSize As Single
        Public Sub Initialize()
            'フォーム表示設定項目（enmSettei_Hyoji の順）
            Hyoji_ItemName = New List(Of String)
            Hyoji_ItemValue = New List(Of Boolean)
            ' ListEnd is 17 here, so each display member is added once and starts True. The names
            ' come from ToString, e.g. i = 0 gives "Hyoji_GOTANTOU". FRM_D11_011 saves each value
            ' under that exact string as "1" or "0".
            For i As Integer = 0 To enmSettei_Hyoji.ListEnd - 1
                Hyoji_ItemName.Add(CType(i, enmSettei_Hyoji).ToString)
                Hyoji_ItemValue.Add(True)
            Next

            '機能設定項目
            Kinou_ItemName = New List(Of String)
            Kinou_ItemValue = New List(Of Boolean)
            For i As Integer = 0 To enmSettei_Kinou.ListEnd - 1
                Kinou_ItemName.Add(CType(i, enmSettei_Kinou).ToString)
                ' Only index 1, Kinou_USE_DENNO_POPUP_HYOJI, starts True.
                Kinou_ItemValue.Add(i = enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI)
            Next

            FromFontSize = 9.75
        End Sub
    End Structure

    ''' <summary>
    ''' New on this structure leaves the lists Nothing until Initialize runs.
    ''' </summary>
    Public g_Settei As New typSettei

    '表示設定項目（ChangeFromSettei_Hyoji の Case 順）
    Public Enum enmSettei_Hyoji
        ''' <summary>
        ''' Order sets list indexes and names set saved keys. Renaming a member orphans its stored
        ''' value.
        ''' </summary>
        Hyoji_GOTANTOU
        Hyoji_NOUNYU
        Hyoji_ADR
        Hyoji_TIKU
        Hyoji_KENMEI
        Hyoji_TOKSK_TNO
        Hyoji_TEKIYOU
        Hyoji_MEMO
        Hyoji_SELL_BY_YMD
        Hyoji_GENKA
        Hyoji_TANKA_FL
        Hyoji_IRI_CASE
        Hyoji_JUR
        Hyoji_BIKOU
        Hyoji_UGSF_FL
        Hyoji_KAZEI_RM
        Hyoji_HAIFU_KIN
        ListEnd
    End Enum

    '機能設定項目
    Public Enum enmSettei_Kinou
        Kinou_AUTO_TANKABOX
        Kinou_USE_DENNO_POPUP_HYOJI
        ListEnd
    End Enum

    <STAThread()>
    Public Sub Main()
        Dim strErrMsg As String = ""    '関数からのエラーメッセージ返り値用
        Dim strAppGuid As String        '多重起動チェック用
        Dim blnMutexGeted As Boolean    '多重起動チェック用

        Try
            blnMutexGeted = False

            '多重起動チェック用のミューテックス名を生成
            strAppGuid = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New Mutex(False, strAppGuid)
            ' WaitOne(0) returns at once. False means another process already owns this name.
            If m_mutex.WaitOne(0, False) = False Then
                blnMutexGeted = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            Else
                blnMutexGeted = True
            End If

            'フォームを生成する前に呼び出す必要がある
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            '初期化処理・終了処理については共通関数を呼んでいます
            '（追加引数：呼出元ハンドル "即時修正" データNo はフォームが gstrAddParam から読む）
            If (FK01_Initialize(True, strErrMsg) <> 0) Then Exit Sub
            FK01_WriteOpeLog("起動", "")

            Dim frm As New FRM_D11_001()

            ' Abort set by the time construction ends means the form is disposed unrun. Otherwise
            ' Run blocks until it closes.
            If frm.DialogResult <> DialogResult.Abort Then
                Application.Run(frm)
            Else
                frm.Dispose()
            End If

            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 is Main itself, so the message names this module and "Main".
            Dim st = New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Released only when owned, because ReleaseMutex throws otherwise.
            If blnMutexGeted = True Then m_mutex.ReleaseMutex()

        End Try
    End Sub

End Module
