''' <summary>
''' Holds the fixed message title, program ID and default condition names, plus the module-level
''' state the two forms share. m_Joken holds the current conditions, which both the list screen and
''' the detail dialog read and write. m_frmSyori is exposed through the list screen's Syori
''' property, and m_defaultJoken is filled by the list screen's constructor. Main sets the program
''' ID before FK01_Initialize, stops on a non-zero result, and runs FRM_LU03_001 only if its
''' constructor did not mark it Abort. FK01_Finalize runs in Finally on every path, including failed
''' initialisation.
''' </summary>
Module MDL_LU03_Main

    Public Const C_MSGBOX_TITLE As String = "見積明細表"
    Public Const C_PG_ID As String = "LU03"
    Public Const C_DEFAULT_JOKEN_TOK_2 As String = "得意先別見積明細表(２行形式)"
    Public Const C_DEFAULT_JOKEN_HIN_2 As String = "商品別見積明細表　(２行形式)"
    Public Const C_DEFAULT_JOKEN_TAN_2 As String = "担当者別見積明細表(２行形式)"
    Public Const C_DEFAULT_JOKEN_TOK_1 As String = "得意先別見積明細表(１行形式)"
    Public Const C_DEFAULT_JOKEN_HIN_1 As String = "商品別見積明細表　(１行形式)"
    Public Const C_DEFAULT_JOKEN_TAN_1 As String = "担当者別見積明細表(１行形式)"
    Public Const C_DEFAULT_JOKEN_GOKEI As String = "見積合計表"

    Public m_Joken As MDL_LU03_001.Joken
    Public m_frmSyori As FRM_COM09_001 = Nothing
    Public m_defaultJoken As New List(Of String)

    ''' <summary>VB標準 Mainルーチン</summary>
    <STAThread()>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Try
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            'イニシャライズ処理
            FK01.gstrPgID = C_PG_ID
            If FK01.FK01_Initialize(True, strErrMsg) <> 0 Then
                Exit Try
            End If
            FK01.FK01_WriteOpeLog("起動", "")

            'フォームの生成
            Using MainForm As New FRM_LU03_001
                If MainForm.DialogResult <> DialogResult.Abort Then
                    Application.Run(MainForm)
                End If
            End Using

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim stFrame As StackFrame = st.GetFrame(0)
            strErrMsg = (ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ToString)
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'アプリケーション終了処理
            Call FK01.FK01_Finalize()
        End Try

    End Sub

End Module
