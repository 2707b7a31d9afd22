' Starts the 発注入力 program (id D21) and holds the values that FRM_D21_001 and its dialogs share:
' the memo and Ship Via strings, the supplier copy setting, per-rate totals and the display and
' function settings. Main lets only one instance run per executable path by taking a named mutex.
' It then initializes FK01 and writes the start-up log. Next it runs FRM_D21_001 unless that form
' already reports Abort, and calls FK01_Finalize on the normal path. Any error message is shown in
' Finally before an owned mutex is released.
Imports MiteRio.FK01

' 発注入力の起動モジュール。FRM_D21_001 の各ファイルが MDL_Main として参照する共有変数もここに置く。
Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "発注入力"
    Public Const C_PG_ID As String = "D21"          'PG-ID

    '二重起動防御用Mutex格納用
    Private m_mutex As System.Threading.Mutex = Nothing

    'メモ入力(FRM_D21_002)・運送方法入力(FRM_D21_ShipVia)との受け渡し
    Public g_sMemo As String = ""
    Public g_sShipVia As String = ""

    '伝票複写の条件(Old_=複写元、New_=複写先の仕入先)
    Public Structure typCopySetting
        ''' <summary>
        ''' No Initialize exists here. After g_CopySetting = Nothing, every string is Nothing until
        ''' assigned, e.g. by FRM_D21_004's lookup filling the New_ side.
        ''' </summary>
        Public Old_DATA_NO As Integer
        Public Old_SIRSK_CD As String
        Public Old_SIRSK_NM1 As String
        Public Old_SIRSK_NM2 As String
        Public Old_TAX_PROC_FL As FKDef.genmTaxProcFl
        Public Old_GENKAKE_FL As FKDef.genmGenKakeFl

        Public New_SIRSK_CD As String
        Public New_SIRSK_NM1 As String
        Public New_SIRSK_NM2 As String
        Public New_TAX_PROC_FL As FKDef.genmTaxProcFl
        Public New_GENKAKE_FL As FKDef.genmGenKakeFl
    End Structure
    Public g_CopySetting As typCopySetting = Nothing

    '税区分・税率ごとの合計
    Public Structure typTotalByZeirit
        ''' <summary>
        ''' No discount fields are kept here. FRM_D21_005 writes only IKKATUZEI back, copying the
        ''' row out and storing it again because this is a structure.
        ''' </summary>
        Dim ZEIRIT As Decimal
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim HasuuZei As Decimal

        Public Sub Initialize()
            ZEIRIT = 0
            KAZEI_CD = ""
            KAZEI_RM = ""
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            IKKATUZEI = 0
            HasuuZei = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Starts empty. With no rows, the Count function passed to the tax dialog gives 0.
    ''' </summary>
    Public g_TotalByZeirit As List(Of typTotalByZeirit) = New List(Of typTotalByZeirit)

    '設定項目(表示設定は ChangeFromSettei_Hyoji の Case 0～14、機能設定は 0=単価ボックス自動表示、1=発注No表示)
    Public Structure typSettei
        Public Hyoji_ItemName As List(Of String)
        Public Hyoji_ItemValue As List(Of Boolean)
        Public Kinou_ItemName As List(Of String)
        Public Kinou_ItemValue As List(Of Boolean)
        Public FromFontSize As Single
        Public Sub Initialize()
            'フォーム表示設定項目
            Hyoji_ItemName = New List(Of String)
            Hyoji_ItemValue = New List(Of Boolean)
            ' ListEnd is 15, so indexes 0 to 14 match the Case numbers. Each name is the member's
            ' ToString, e.g. "Hyoji_GOTANTOU", and every value starts True.
            For i As Integer = 0 To enmSettei_Hyoji.ListEnd - 1
                Hyoji_ItemName.Add(CType(i, enmSettei_Hyoji).ToString)
                Hyoji_ItemValue.Add(True)
            Next

            '機能設定項目
            Kinou_ItemName = New List(Of String)
            Kinou_ItemValue = New List(Of Boolean)
            For i As Integer = 0 To enmSettei_Kinou.ListEnd - 1
                Kinou_ItemName.Add(CType(i, enmSettei_Kinou).ToString)
                ' Index 1 starts True and index 0 starts False.
                Kinou_ItemValue.Add(i = enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI)
            Next

            FromFontSize = 9.75
        End Sub
    End Structure
    ''' <summary>
    ''' The lists stay Nothing until Initialize is called.
    ''' </summary>
    Public g_Settei As New typSettei

    ''' <summary>
    ''' Member order sets each display item's index. Inserting a member shifts every later Case
    ''' number.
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
        Hyoji_NOUKI_YMD
        Hyoji_TANKA_FL
        Hyoji_IRI_CASE
        Hyoji_JUR
        Hyoji_BIKOU
        Hyoji_JYU_NO
        Hyoji_KAZEI_RM
        ListEnd
    End Enum

    Public Enum enmSettei_Kinou
        Kinou_AUTO_TANKABOX
        Kinou_USE_DENNO_POPUP_HYOJI
        ListEnd
    End Enum

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    <STAThread()>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim strThisModuleName As String
        Dim bMutex As Boolean = False
        Try
            '二重起動防御
            strThisModuleName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strThisModuleName)
            ' WaitOne(0) returns immediately. False means another process owns the name.
            If Not m_mutex.WaitOne(0, False) Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Leaving here still runs Finally. bMutex is still False, so nothing is released.
                Exit Sub
            End If
            bMutex = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            '初期処理
            FK01.gstrPgID = C_PG_ID
            ' On failure Finally shows the returned message. FK01_Finalize is not called.
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Sub
            End If
            FK01.FK01_WriteOpeLog("起動", "")

            'メインフォームの起動
            Dim frm_mainform As FRM_D21_001 = New FRM_D21_001
            ' An Abort result already set by the constructor means the form is disposed without a
            ' message loop.
            If frm_mainform.DialogResult = DialogResult.Abort Then
                frm_mainform.Dispose()
            Else
                Application.Run(frm_mainform)
            End If

            '終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            ' The frame is Main, so ToString gives its signature, e.g. "Void Main()".
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' ReleaseMutex throws for a non-owner, hence the flag set after WaitOne.
            If bMutex Then m_mutex.ReleaseMutex()
        End Try

    End Sub

End Module
