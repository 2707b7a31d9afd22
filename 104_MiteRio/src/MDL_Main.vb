' Starts the estimate entry program and holds data shared with its dialogs. Main lets only one
' process per executable path run, initializes FK01 under program ID D01, and runs FRM_D01_001
' unless its DialogResult is Abort right after construction. It then finalizes FK01, and Finally
' releases the mutex. g_TotalByZeirit keeps per-tax-rate totals that FRM_D01_006 and FRM_D01_010
' edit by index, and g_Settei holds the display and function switches whose lists FRM_D01_011
' receives.
Option Explicit On

Imports MiteRio.FK01

Module MDL_Main

    Public Const C_MSGBOX_TITLE As String = "見積入力"
    Public Const C_PG_ID As String = "D01"          'PG-ID

    '二重起動防御用Mutex格納用
    Private m_mutex As System.Threading.Mutex = Nothing

    ''' <summary>税率別集計（課税区分・税率ごと）</summary>
    Public Structure typTotalByZeirit
        Dim ZEIRIT As Decimal
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim KIN As Decimal
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim HasuuZei As Decimal

        Dim KIN_Neb As Decimal
        Dim ZEIOFF_Neb As Decimal
        Dim ZEI_Neb As Decimal

        ''' <summary>
        ''' Clears every field, so strings become empty rather than the Nothing that a new Structure
        ''' holds.
        ''' </summary>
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
    ''' The items are Structures, so an editor replaces a whole element by index, as the setters in
    ''' FRM_D01_006 and FRM_D01_010 do.
    ''' </summary>
    Public g_TotalByZeirit As List(Of typTotalByZeirit) = New List(Of typTotalByZeirit)

    '設定項目（伝票設定）
    Public Structure typSettei
        Public Hyoji_ItemName As List(Of String)
        Public Hyoji_ItemValue As List(Of Boolean)
        Public Kinou_ItemName As List(Of String)
        Public Kinou_ItemValue As List(Of Boolean)
        Public FromFontSize As Single
        ''' <summary>
        ''' Builds one name and one flag for each enum member before ListEnd, in enum order, with
        ''' each name taken from the member name; for example, the 16 display items all start True.
        ''' </summary>
        Public Sub Initialize()
            'フォーム表示設定項目（名前は enmSettei_Hyoji の順）
            Hyoji_ItemName = New List(Of String)
            Hyoji_ItemValue = New List(Of Boolean)
            For i As Integer = 0 To enmSettei_Hyoji.ListEnd - 1
                Hyoji_ItemName.Add(CType(i, enmSettei_Hyoji).ToString)
                Hyoji_ItemValue.Add(True)
            Next

            '機能設定項目：見積No表示のみ既定でON
            Kinou_ItemName = New List(Of String)
            Kinou_ItemValue = New List(Of Boolean)
            For i As Integer = 0 To enmSettei_Kinou.ListEnd - 1
                Kinou_ItemName.Add(CType(i, enmSettei_Kinou).ToString)
                ' The comparison is True only for Kinou_USE_DENNO_POPUP_HYOJI, so the values come
                ' out as False, True.
                Kinou_ItemValue.Add(i = enmSettei_Kinou.Kinou_USE_DENNO_POPUP_HYOJI)
            Next

            FromFontSize = 9.75
        End Sub
    End Structure
    ''' <summary>
    ''' New leaves all four lists Nothing; Initialize must run before FRM_D01_011 is constructed
    ''' with them.
    ''' </summary>
    Public g_Settei As New typSettei

    ''' <summary>表示設定項目：ChangeFromSettei_Hyoji の Case 番号の順</summary>
    Public Enum enmSettei_Hyoji
        Hyoji_JYU_KAKUDO      '受注確度
        Hyoji_TIKU            '地区
        Hyoji_GOTANTOU        '御担当
        Hyoji_NOUNYU          '納入先
        Hyoji_ADR             '納入先住所
        Hyoji_KENMEI          '件名
        Hyoji_NOUNYU_KIGEN    '納入期限・取引方法・納入場所・有効期限
        Hyoji_TEKIYOU         '摘要
        Hyoji_MEMO            'メモ
        Hyoji_GENKA           '原単価・原価列
        Hyoji_TANKA_FL        '単価区分列
        Hyoji_IRI_SUR         '入数列
        Hyoji_JUR             '重量・重量単位列
        Hyoji_SIRSK           '仕入先列
        Hyoji_BIKOU           '備考列
        Hyoji_KAZEI_RM        '課税区分列
        ''' <summary>
        ''' ListEnd equals the item count, so new items go before it.
        ''' </summary>
        ListEnd
    End Enum

    ''' <summary>機能設定項目</summary>
    Public Enum enmSettei_Kinou
        Kinou_AUTO_TANKABOX             'パラメータ機能（自動参照）
        Kinou_USE_DENNO_POPUP_HYOJI     '登録時に見積Noを表示
        ListEnd
    End Enum

    ''' <summary>
    ''' メイン処理：アプリケーションのスタートアップオブジェクトから実行する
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
            ' A zero timeout tests ownership without waiting; False means another process already
            ' holds the mutex.
            If Not m_mutex.WaitOne(0, False) Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            ' Set only once the mutex is owned, so Finally never releases a mutex this process
            ' does not hold.
            bMutex = True

            ' Both calls must come before any form is created, because
            ' SetCompatibleTextRenderingDefault throws once a window exists.
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            '初期処理
            FK01.gstrPgID = C_PG_ID
            ' On a nonzero result Main leaves at once; Finally still shows any message and
            ' releases the mutex.
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Sub
            End If
            FK01.FK01_WriteOpeLog("起動", "")

            'メインフォームの起動
            Dim frm_mainform As FRM_D01_001 = New FRM_D01_001
            ' A DialogResult of Abort at this point signals a failed construction, so the form is
            ' disposed without starting a message loop.
            If frm_mainform.DialogResult = DialogResult.Abort Then
                frm_mainform.Dispose()
            Else
                System.Windows.Forms.Application.Run(frm_mainform)
            End If

            '終了処理
            FK01.FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 is Main itself, so the message ends with Main's signature, not the method
            ' that threw.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ToString
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bMutex = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
