' Startup and shared state for the D31 program. Main allows one running instance through a named
' mutex, sets Windows Forms defaults, initializes FK01 with the program ID, logs startup, runs
' FRM_D31_001 unless it reports Abort, and finally calls FK01_Finalize. The module also holds
' state read across forms: the memo and ship-via strings, copy settings holding old and new
' supplier details, per-tax-rate totals, and display and function settings kept as parallel name
' and value lists indexed by two enums.
Option Strict On
Option Explicit On

Imports MiteRio.FK01

Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "仕入入力"
    Public Const C_PG_ID As String = "D31"          'PG-ID


    '二重起動防御用Mutex格納用 
    Private m_mutex As System.Threading.Mutex = Nothing

    Public g_sMemo As String = ""
    ''' <summary>
    ''' FRM_D31_ShipVia reads this on load and overwrites it only when OK is pressed, so callers set
    ''' it before showing that dialog.
    ''' </summary>
    Public g_sShipVia As String = ""

    ''' <summary>
    ''' Old_ fields describe the source record (Old_DATA_NO plus its supplier, tax and cash/credit
    ''' flags) and New_ fields the target supplier details.
    ''' </summary>
    Public Structure typCopySetting

        Public Old_DATA_NO As Integer '移送元　data_no
        Public Old_SIRSK_CD As String '移送元 仕入先ｺｰﾄﾞ
        Public Old_SIRSK_NM1 As String '移送元 仕入先名1
        Public Old_SIRSK_NM2 As String '移送元 仕入先名2


        Public Old_TAX_PROC_FL As FKDef.genmTaxProcFl '移送元 課税処理区分
        Public Old_GENKAKE_FL As FKDef.genmGenKakeFl '移送元 現掛区分：1=現金、2=掛け

        Public Old_SIHSK_CD As String
        Public New_SIRSK_CD As String
        Public New_SIRSK_NM1 As String
        Public New_SIRSK_NM2 As String

        Public New_TAX_PROC_FL As FKDef.genmTaxProcFl '直帳の場合は課税区分を合わせる。
        Public New_GENKAKE_FL As FKDef.genmGenKakeFl



        ''' <summary>
        ''' Sets both tax flags to genmTaxProcFl.Nasi and both cash/credit flags to
        ''' genmGenKakeFl.Kake and turns string fields from Nothing into empty text.
        ''' </summary>
        Public Sub Initialize()
            Old_DATA_NO = 0
            Old_SIRSK_CD = ""
            Old_SIRSK_NM1 = ""
            Old_SIRSK_NM2 = ""
            Old_TAX_PROC_FL = genmTaxProcFl.Nasi
            Old_GENKAKE_FL = genmGenKakeFl.Kake

            Old_SIHSK_CD = ""
            New_SIRSK_CD = ""
            New_SIRSK_NM1 = ""
            New_SIRSK_NM2 = ""

            New_TAX_PROC_FL = genmTaxProcFl.Nasi
            New_GENKAKE_FL = genmGenKakeFl.Kake
        End Sub

    End Structure


    ''' <summary>
    ''' Assigning Nothing gives the structure's default value, so string fields are Nothing and enum
    ''' fields hold zero until Initialize is called.
    ''' </summary>
    Public g_CopySetting As typCopySetting = Nothing


    ''' <summary>
    ''' One aggregate row per tax rate with its KAZEI code and short name: amount, tax-exclusive
    ''' amount, tax, bulk tax and rounding tax, then the same split for Kake and Syokeihi lines with
    ''' line counts, and Neb amounts without a rounding field.
    ''' </summary>
    Public Structure typTotalByZeirit
        Dim ZEIRIT As Decimal
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim HasuuZei As Decimal

        Dim Kake_LineCnt As Integer
        Dim Kake_KIN As Decimal
        Dim Kake_ZEIOFF As Decimal
        Dim Kake_ZEI As Decimal
        Dim Kake_IKKATUZEI As Decimal
        Dim Kake_HasuuZei As Decimal

        Dim Syokeihi_LineCnt As Integer
        Dim Syokeihi_KIN As Decimal
        Dim Syokeihi_ZEIOFF As Decimal
        Dim Syokeihi_ZEI As Decimal
        Dim Syokeihi_IKKATUZEI As Decimal
        Dim Syokeihi_HasuuZei As Decimal

        Dim Neb_KIN As Decimal
        Dim Neb_ZEIOFF As Decimal
        Dim Neb_ZEI As Decimal
        Dim Neb_IKKATUZEI As Decimal

        Public Sub Initialize()
            ZEIRIT = 0
            KAZEI_CD = ""
            KAZEI_RM = ""
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            HasuuZei = 0

            Kake_LineCnt = 0
            Kake_KIN = 0
            Kake_ZEIOFF = 0
            Kake_ZEI = 0
            Kake_IKKATUZEI = 0
            Kake_HasuuZei = 0

            Syokeihi_LineCnt = 0
            Syokeihi_KIN = 0
            Syokeihi_ZEIOFF = 0
            Syokeihi_ZEI = 0
            Syokeihi_IKKATUZEI = 0
            Syokeihi_HasuuZei = 0

            Neb_KIN = 0
            Neb_ZEIOFF = 0
            Neb_ZEI = 0
            Neb_IKKATUZEI = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Elements are structure copies, so changing a field means reading g_TotalByZeirit(i), editing
    ''' the copy and assigning it back.
    ''' </summary>
    Public g_TotalByZeirit As List(Of typTotalByZeirit) = New List(Of typTotalByZeirit)

    '設定項目
    Public Structure typSettei
        ''' <summary>
        ''' Each name list is parallel to its value list: index i holds enum member i as text and
        ''' its on/off flag.
        ''' </summary>
        Public Hyoji_ItemName As List(Of String)
        Public Hyoji_ItemValue As List(Of Boolean)
        Public Kinou_ItemName As List(Of String)
        Public Kinou_ItemValue As List(Of Boolean)
        Public FromFontSize As Single
        Public Sub Initialize()
            'フォーム表示設定項目
            Hyoji_ItemName = New List(Of String)
            Hyoji_ItemValue = New List(Of Boolean)
            ' Names are added in exactly the enum's declaration order so that list index equals
            ' enum value; a new enmSettei_Hyoji member needs its name added here at the same
            ' position.
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_GOTANTOU.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_CHOKUSO.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_ADR.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_KENMEI.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_TIKU.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_TEKIYOU.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_MEMO.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_FILE_PATH.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_SELL_BY_YMD.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_TANKA_FL.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_IRI_CASE.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_JUR.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_HAIFU_TANKA.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_BIKOU.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_JYU_NO.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_KAZEI_RM.ToString)
            Hyoji_ItemName.Add(enmSettei_Hyoji.Hyoji_HAIFU_KIN.ToString)


            ' ListEnd is 17, so this adds 17 True values, one per name above, and every display
            ' item starts switched on.
            For i As Integer = 0 To enmSettei_Hyoji.ListEnd - 1
                Hyoji_ItemValue.Add(True)
            Next

            '機能設定項目
            Kinou_ItemName = New List(Of String)
            Kinou_ItemValue = New List(Of Boolean)
            Kinou_ItemName.Add(enmSettei_Kinou.Kinou_AUTO_TANKABOX.ToString)
            Kinou_ItemName.Add(enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI.ToString)


            ' Each pass appends False and then sets index i: with ListEnd = 2, index 0
            ' (Kinou_AUTO_TANKABOX) stays False and index 1 (Kinou_USE_DENNO_POPUP_HYOJI) becomes
            ' True.
            For i As Integer = 0 To enmSettei_Kinou.ListEnd - 1
                Kinou_ItemValue.Add(False)
                Select Case i
                    Case enmSettei_Kinou.Kinou_AUTO_TANKABOX : Kinou_ItemValue(i) = False
                    Case enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI : Kinou_ItemValue(i) = True

                End Select


            Next

            FromFontSize = 9.75

        End Sub
    End Structure
    ''' <summary>
    ''' As New only zero-fills the structure, so the four lists stay Nothing until
    ''' g_Settei.Initialize() runs.
    ''' </summary>
    Public g_Settei As New typSettei

    ''' <summary>
    ''' ListEnd is a count marker rather than an item and must stay last, because the defaults loop
    ''' in typSettei.Initialize uses it as the list length.
    ''' </summary>
    Public Enum enmSettei_Hyoji
        Hyoji_GOTANTOU
        Hyoji_CHOKUSO
        Hyoji_ADR
        Hyoji_KENMEI
        Hyoji_TIKU
        Hyoji_TEKIYOU
        Hyoji_MEMO
        Hyoji_FILE_PATH
        Hyoji_SELL_BY_YMD
        Hyoji_TANKA_FL
        Hyoji_IRI_CASE
        Hyoji_JUR
        Hyoji_HAIFU_TANKA
        Hyoji_BIKOU
        Hyoji_JYU_NO
        Hyoji_KAZEI_RM
        Hyoji_HAIFU_KIN
        ListEnd
    End Enum

    ''' <summary>
    ''' ListEnd equals the number of function items (2) and sets how many flags Initialize creates.
    ''' </summary>
    Public Enum enmSettei_Kinou
        Kinou_AUTO_TANKABOX
        Kinou_USE_DENNO_POPUP_HYOJI
        ListEnd
    End Enum


    '==============================================================================
    'PROCEDURE   : メイン処理
    '               ：アプリケーションのスタートアップオブジェクトから実行することを前提とする
    '==============================================================================
    ''' <summary>
    ''' メイン処理：アプリケーションのスタートアップオブジェクトから実行することを前提とする
    ''' </summary>
    <STAThread()>
    Public Sub Main()

        Dim strErrMsg As String = ""                    'エラーメッセージ領域
        Dim strThisModuleName As String                 'このモジュール名
        Dim bMutex As Boolean = False                   '二重起動防御対応用変数
        Try

            '----------------------------------------------------------------------
            '二重起動防御対応
            '----------------------------------------------------------------------
            bMutex = False
            'MutexクラスをインスタンスとするときNameで名前つける
            strThisModuleName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strThisModuleName)
            '既に起動していた場合
            If Not m_mutex.WaitOne(0, False) Then
                bMutex = False
                '二重起動エラーメッセージ
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            ' Set only after the mutex is owned, so Finally releases only a mutex this process
            ' acquired, since ReleaseMutex on an unowned mutex throws.
            bMutex = True

            '----------------------------------------------------------------------
            'アプリケーションの既定値を設定します
            Application.EnableVisualStyles()
            ' Both calls must come before any form is created, because
            ' SetCompatibleTextRenderingDefault throws once a window exists.
            Application.SetCompatibleTextRenderingDefault(False)

            '----------------------------------------------------------------------
            '初期処理
            FK01.gstrPgID = C_PG_ID                 '---はPG_ID
            ' A nonzero result ends Main, and Finally then shows strErrMsg only if it is
            ' non-empty.
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Sub
            End If

            '----------------------------------------------------------------------
            '動作ログの出力
            FK01.FK01_WriteOpeLog("起動", "")

            '----------------------------------------------------------------------
            'メインフォームの起動
            Dim frm_mainform As FRM_D31_001 = New FRM_D31_001
            ' Abort on a freshly constructed form is treated as a failed startup: the form is
            ' disposed and no message loop runs.
            If frm_mainform.DialogResult = DialogResult.Abort Then
                '起動時に異常終了した場合
                frm_mainform.Dispose()
            Else
                'アプリケーション実行
                System.Windows.Forms.Application.Run(frm_mainform)
            End If

            '----------------------------------------------------------------------
            '終了処理
            FK01.FK01_Finalize()
            ' Exit Sub inside Try still runs Finally, so the mutex is released on a normal exit as
            ' well.
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names Main and not the
            ' method that threw.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            '二重起動防御対応終了処理
            If bMutex = True Then
                '二重起動防御対応EXIT時のMutex開放
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
