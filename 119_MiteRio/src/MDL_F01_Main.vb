' Starts the master-import program. A named mutex built from the executable's folder and name
' refuses a second running copy. FK01 is then initialized with program ID F01, and FRM_F01_001
' runs as the main window unless it is already marked Abort. The module also holds state that the
' import routines share: the chosen target, the insert and update counters, the selected column
' IDs, and the file encoding and separator settings. Any collected error message is shown in the
' Finally block, and the mutex is released only if this process acquired it.
Option Explicit On
Option Strict On

Imports System.Threading
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports GrapeCity.Spreadsheet
Imports FarPoint.Win.Spread.CellType
Imports System.Drawing.Color
Imports FarPoint.Win.Spread.SheetView

Module MDL_F01_Main

    Public Const C_MSGBOX_TITLE As String = "マスタインポート"
    Public Const C_PG_ID As String = "F01"

    ''' <summary>
    ''' マスタインポートの対象
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enmTaisyo
        Toksk        '得意先マスタ
        Sirsk        '仕入先
        Hin          '品物マスタ
        TokskTnk     '得意先単価
        SirskTnk     '仕入先単価
        TukaTnk      '通貨単価
        Nounyu       '納入先
        KouseiHin    '品物構成マスタ
        Koza          '口座マスタ
        ListEnd      'これ以降は定義しないこと
    End Enum

    Public m_taisyoM As enmTaisyo

    Public m_insCnt As Integer
    Public m_updCnt As Integer
    Public m_arrID As New List(Of Integer)
    Public m_arrNm As New List(Of String)
    ''' <summary>
    ''' Read by the import routines: a character code of 0 selects code page 932 (Shift_JIS) and any
    ''' other value selects UTF-8; a separator of 0 selects tab and any other value selects comma.
    ''' </summary>
    Public m_txtCharactorCode As Integer
    Public m_txtSeparator As Integer


    Private m_mutex As Mutex   '二重起動防止
    Public m_frmSyori As FRM_COM09_001 = Nothing

    'Main処理
    Public Sub Main()
        Dim strErrMsg As String = ""

        Dim IsFormInstance As Boolean = False       '二重起動防止フラグ
        Dim MtxKey As String                   '同一起動ファイル判別キー

        Try
            IsFormInstance = False
            'アセンブリの場所と名前を設定する 
            MtxKey = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")

            '二重起動を防止する
            m_mutex = New Mutex(False, MtxKey)
            ' The mutex name is the folder path plus the assembly name plus .exe, with every
            ' backslash removed. For example, C:\Tools and MiteRio give C:ToolsMiteRio.exe, so
            ' copies in other folders are not blocked. A zero timeout makes WaitOne answer at
            ' once.
            If m_mutex.WaitOne(0, False) = False Then
                IsFormInstance = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Windows.Forms.Application.Exit()
                Exit Sub
            End If

            IsFormInstance = True
            Windows.Forms.Application.EnableVisualStyles()
            Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

            FK01.gstrPgID = C_PG_ID
            If FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Sub
            End If
            FK01_WriteOpeLog("起動", "")

            'フォームの表示
            Using frm As New FRM_F01_001()
                If frm.DialogResult = DialogResult.Abort Then
                    '致命的でない程度に失敗した場合
                    '後処理へ
                Else
                    '起動成功時
                    Windows.Forms.Application.Run(frm)
                End If
            End Using

            FK01_Finalize()
        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is Main itself, so the shown message ends with
            ' Main's signature.
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ToString
        Finally
            'エラーメッセージが設定されている場合は、メッセージを表示する
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '二重起動を防止したフラグが立っている場合は、二重起動防止を解除する
            If IsFormInstance Then
                m_mutex.ReleaseMutex()
            End If
        End Try
    End Sub

End Module
