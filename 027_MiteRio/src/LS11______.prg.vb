' Runs the payment list program as a single instance and holds the search conditions that its
' screens share. Main takes a named mutex and then sets up the shared FK01 environment. It logs
' the start, shows the main form until that form closes, and finalizes FK01. Any error is shown in
' a message box, and the mutex is released only if it was taken. The Joken structure carries the
' conditions, and its Initialize resets them.
Option Strict On
Option Explicit On

Imports System.Threading
Imports FkSiT
Imports MiteRio.FK01

Module MDL_LS11_Main

    Public Const C_MSGBOX_TITLE As String = "支払一覧表"
    Public Const C_PG_ID As String = "LS11"

    Private m_mutex As Mutex
    Public m_Joken As MDL_LS11_001.Joken
    Public m_frmSyori As FRM_COM09_001
    Public m_iniKeyPrinterNm As String = "ZenkaiPrinterName"

    Sub Main()
        Dim hErr As String = ""
        Dim strMutexNm As String
        Dim bMutexOk As Boolean = False

        Try
            bMutexOk = False
            ' Backslashes are stripped because mutex names treat them as namespace separators. For
            ' example, C:\Apps plus LS11.exe becomes C:AppsLS11.exe, so copies in different
            ' folders don't block each other.
            strMutexNm = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            m_mutex = New Mutex(False, strMutexNm)
            ' A zero timeout tests ownership without waiting.
            If m_mutex.WaitOne(0, False) = False Then
                bMutexOk = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If

            ' The Finally block releases the mutex only when this flag is set.
            bMutexOk = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            ' A nonzero result ends startup, and the Finally block still shows hErr if the call
            ' filled it.
            If FK01_Initialize(True, hErr) <> 0 Then
                Exit Sub
            End If

            FK01.FK01_WriteOpeLog("起動", "")

            Using frmMain As New FRM_LS11_001
                ' The form's DialogResult is checked right after construction, and Run is skipped
                ' when it is Abort.
                If frmMain.DialogResult <> System.Windows.Forms.DialogResult.Abort Then
                    Application.Run(frmMain)
                End If
            End Using
            FK01.FK01_Finalize()

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is Main itself, not the method that threw.
            Dim sf As StackFrame = st.GetFrame(0)
            hErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ToString
        Finally
            If hErr <> "" Then
                MessageBox.Show(hErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bMutexOk = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module

Module MDL_LS11_001

    Public Structure Joken
        Public SimeYmd As String '締年月日
        Public Tyohyo As enmTyohyo '帳票選択
        Public onlyPreSime As Boolean '今回締分のみ
        Public SihskCdFr As String '仕入先FROM
        Public SihskCdTo As String '仕入先TO
        Public SirskBnrCd1 As String '仕入先分類コード1
        Public TanCd As String '担当者
        Public SirskKbn1 As String '仕入先区分1
        Public SirskKbn2 As String '仕入先区分2
        Public SirskKbn3 As String '仕入先区分3
        Public SirskKbn4 As String '仕入先区分4
        Public SirskKbn5 As String '仕入先区分5
        Public JigyouCd As String '事業所コード　初期処理で設定する
        Public Jogai As MDL_FK26_SIHA.enmFk26Jogai '除外パターン VP15-5087 20241004 add

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Sub Initialize() '初期処理
            '前回条件クリア
            SimeYmd = ""
            Tyohyo = enmTyohyo.SihskCd
            onlyPreSime = False
            SihskCdFr = ""
            SihskCdTo = ""
            SirskBnrCd1 = ""
            TanCd = ""
            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            ' The office code is prefilled with the login office only under that setting, and
            ' otherwise left blank.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = FK01.gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            Jogai = MDL_FK26_SIHA.enmFk26Jogai.None '除外パターン VP15-5087 20241021 add
        End Sub
    End Structure

    Public Enum enmTyohyo
        SihskCd
        Tan_SihskCd
        Bnr1_SihskCd
    End Enum
End Module
