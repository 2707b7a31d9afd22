' Imports a text file of lot stock through DataImport and writes an Excel template that describes
' the expected columns. The constructor checks the execute permission and creates the shared item,
' warehouse and slip helper objects. Load then restores the window geometry and the last import
' path from the program INI file, and enables only the F5 execute button. F5 runs SubMainProc,
' which checks the path, builds a timestamped error-log path, calls DataImport and maps its return
' code into m_TorikomiResult. On success it renames the input file so it cannot be imported twice,
' and SubAfterTorikomiBtn always finishes by re-enabling the form and reporting. FormClosing
' writes the geometry and the stored import folder and file name back to the same INI keys that
' Load reads.
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports Microsoft.VisualBasic.FileIO
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class FRM_F03_001

    ''**********************************************
    ''* 定数宣言　　　　　　　　　　　　　　　　   *
    ''**********************************************
    Private Const C_GAMEN_NAME As String = "LOT在庫登録"
    ''' <summary>
    ''' Base name of the per-run error log. SubMainProc appends "_", a 14-digit yyyyMMddHHmmss stamp
    ''' and ".txt", and places the log in the same folder as the imported file, so each run gets its
    ''' own log next to its data.
    ''' </summary>
    Private Const C_ERRLOG_FILENAME As String = "LOT在庫登録エラー"
    ''' <summary>
    ''' Fixed name of the execution log. It is joined with gstrMyLogDirNm, so every run passes the
    ''' same log path to DataImport.
    ''' </summary>
    Private Const C_JIKKOLOG_FILENAME As String = "LOT在庫登録実行ログ.log"


    ''**********************************************
    ''* 列挙体宣言                                 *
    ''**********************************************
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr disables every function button after a failed start; FileNameInput enables only
        ''' F5, which is the only button with work behind it.
        ''' </summary>
        InitErr
        FileNameInput
    End Enum

    ''' <summary>
    ''' Apart from Initialize, the background-kick state in this file is only used for its ErrMsg,
    ''' which SubAfterTorikomiBtn shows after an import.
    ''' </summary>
    Private Enum bgKickResult As Integer
        Ok = 0
        Err = 1
    End Enum

    Private Enum bgKickType As Integer
        Empty = 0
        KickChu
    End Enum

    ''' <summary>
    ''' Outcome of one import, mapped in SubMainProc from DataImport's return code: 0 Ok, 10
    ''' OkWarning, 100 Cancel, -50 DataErr, -150 Warikomi, any other value Err.
    ''' </summary>
    Private Enum enmTorikomiResult As Integer
        Ok = 0
        OkWarning
        Cancel
        DataErr
        Warikomi
        Err
    End Enum

    ''**********************************************
    ''* 構造体宣言                                 *
    ''**********************************************

    Private Structure typTorikomiResult
        ''' <summary>
        ''' Initialize presets Err, so any exit before a result is assigned (empty path, missing
        ''' file, exception, or a DataImport code of -100) is reported as Err.
        ''' </summary>
        Dim Result As enmTorikomiResult
        ''' <summary>
        ''' Filled by reference inside DataImport; its counts feed the completion message.
        ''' </summary>
        Dim SyoriCnt As gtypSyoriCnt
        Dim ErrMsg As String
        ''' <summary>
        ''' Control to focus once the form is re-enabled. Validation failures set it to txtFilePath
        ''' so the user can correct the path at once.
        ''' </summary>
        Dim FocusCtl As Control
        Public Sub Initialize()
            Result = enmTorikomiResult.Err
            SyoriCnt.Initialize()
            ErrMsg = ""
            FocusCtl = Nothing
        End Sub
    End Structure

    ''' <summary>
    ''' Reset at the start of every run so that no message from an earlier run is shown again.
    ''' </summary>
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TagerPdId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    ''**********************************************
    ''* クラス変数宣言                             *
    ''**********************************************
    Private m_Mode As MyMode

    ''' <summary>
    ''' When this holds a nonzero handle at closing time, that window is brought to the front as
    ''' this form closes.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0

    Private m_BgKick As typBgKickInfo
    Private m_TorikomiResult As typTorikomiResult
    ''' <summary>
    ''' Folder and file name read from the INI file in Load and written back on closing; Load
    ''' combines them into the initial path shown in txtFilePath.
    ''' </summary>
    Private m_sImportDirName As String = ""
    Private m_sImportFileName As String = ""
    ''' <summary>
    ''' Rebuilt on every run in SubMainProc and opened in Notepad by SubAfterTorikomiBtn when the
    ''' result is DataErr or OkWarning.
    ''' </summary>
    Private m_sErrLogFullPath As String = ""
    Private bMoveFile As Boolean = True

    ''**********************************************
    ''* イベント宣言　　　　　　　　　　　　　　　　 *
    ''**********************************************
    Public Event AfterBgwKick(ByRef sender As Object)

    ''' <summary>
    ''' Raises AfterBgwKick with this form as the sender, so handlers can tell which form finished.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    ''***********************************************************
    ''　機能：コンストラクタ
    ''***********************************************************
    Public Sub New()
        '画面デザイナで設定したコントロールプロパティで未対応のもの
        '処理を記述
        InitializeComponent()

        '**********************
        '*  ローカル定数宣言  
        '**********************
        Dim ErrMsg As String = ""

        ' Exit Sub inside Try still runs Finally, so a failed permission check is shown there and
        ' the dialog result is set to Abort.
        Try
            '-------------------------
            '各種初期化処理
            '-------------------------
            '基底クラスのコントロール設定
            Me.Text = lblFrmTitle.Text
            '-------------------------
            '起動パラメタチェック
            '-------------------------

            '伝票発行権限チェック(実行権限)
            '関連処理がある場合は変更すること
            If Not FK01_Kengen_CanExecute(-1) Then
                ErrMsg = "LOT在庫登録の実行権限がありません。"
                Exit Sub
            End If
            ' The shared helper objects are created on the global connection only after the
            ' permission check passes, so a refused user never creates them.
            g_clsNYU = New StockMovementSlips(gcnnMain)
            g_clsHin = New CLS_M52_Hin(gcnnMain)
            g_clsSouko = New CLS_M50_Souko(gcnnMain)

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names this class and method. The same
            ' pattern recurs in every handler below.
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'ロード中にエラーが出た場合、.Show()されていない
                'フォームなのでフォームを閉じるようにする
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub


    ''***********************************************************
    ''　機能：ロード
    ''***********************************************************
    Private Sub FRM_F03_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ErrMsg As String = ""
        Dim iniTemp As String = ""
        Dim SaibanList As genmSaibanHou
        Dim rtn As Boolean = False

        ' rtn becomes True only at the end. Every early Exit Sub leaves it False, so Finally
        ' switches the form to InitErr and disables all buttons.
        Try
            '**********************
            '  アクティブ表示更新
            '**********************
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, ErrMsg) < 0 Then
                Exit Sub
            End If

            'フォームのデフォルトボタンのタブオーダーを設定
            If SetShortcutsAll(ErrMsg) <> 0 Then
                Exit Sub
            End If


            '採番方法オプションチェック
            '(伝票№が手入力特例の場合は、まだ最終確定対応をしていないので引っ掛ける)
            If FK01_GetSaiban_Oya(False, "7", SaibanList, Nothing, ErrMsg, Nothing, Nothing) = -255 Then
                Exit Sub
            End If
            ' This sets ErrMsg and leaves, so the form enters InitErr and the
            ' message is shown from Finally.
            If SaibanList = genmSaibanHou.Nyuryoku Then
                ErrMsg = "システムエラーです。" &
                            vbCrLf &
                            "（採番管理マスタで入庫伝票Noの採番方法が手入力に設定されています。）"
                Exit Sub
            End If

            '-------------------------------
            'COMMON INI 画面サイズ読込
            '-------------------------------
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", iniTemp) = 0 _
                                        AndAlso IsNumeric(iniTemp) Then
                Select Case CInt(iniTemp)
                    Case FormWindowState.Maximized
                        '最大化で開始
                        Me.WindowState = FormWindowState.Maximized

                    Case FormWindowState.Minimized
                        '最小化の場合は何もしない

                    Case Else
                        '開始位置
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", iniTemp) = 0 _
                                                    AndAlso IsNumeric(iniTemp) Then Me.Left = CInt(iniTemp)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", iniTemp) = 0 _
                                                    AndAlso IsNumeric(iniTemp) Then Me.Top = CInt(iniTemp)

                        '大きさ
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", iniTemp) = 0 _
                                                    AndAlso IsNumeric(iniTemp) Then Me.Width = CInt(iniTemp)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", iniTemp) = 0 _
                                                    AndAlso IsNumeric(iniTemp) Then Me.Height = CInt(iniTemp)

                End Select
            End If

            ' A missing, failed or blank entry gives "", so an absent INI never leaves stale text
            ' in these fields.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ImportDirName", iniTemp) = 0) AndAlso (iniTemp.Trim <> "") Then
                m_sImportDirName = iniTemp.Trim
            Else
                m_sImportDirName = ""
            End If

            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ImportFileName", iniTemp) = 0) AndAlso (iniTemp.Trim <> "") Then
                m_sImportFileName = iniTemp.Trim
            Else
                m_sImportFileName = ""
            End If

            ' With a stored file name, the folder and name are joined into a full path. With only
            ' a folder, the box shows the folder so the user just adds the name.
            If m_sImportFileName <> "" Then
                Com05_PathBuild(m_sImportDirName, m_sImportFileName, txtFilePath.Text)
            Else
                txtFilePath.Text = m_sImportDirName
            End If


            ' If SubChangeMode fails it shows its own message. rtn is still set True after it, so
            ' Finally does not switch to InitErr.
            SubChangeMode(MyMode.FileNameInput)

            rtn = True

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            ' The form is shown before the message box so the message appears over a visible
            ' window during load.
            If rtn = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            If ErrMsg <> "" Then
                Me.Show()
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''***********************************************************
    ''　機能：キー押下
    ''***********************************************************
    Private Sub FRM_F03_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Every listed key is matched with an empty branch, so KeyDown takes no action here.
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
            Case Keys.F8
            Case Keys.F9
            Case Keys.F10
        End Select
    End Sub

    ''***********************************************************
    ''　機能：フォームクロース
    ''***********************************************************
    Private Sub FRM_F03_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every error while closing is swallowed, so a failed log or INI write never blocks the
        ' form from closing.
        Try
            '******************************************
            '*  操作ログ出力
            '******************************************
            '（スプレッド項目の中にメモやパスワードは含まないように注意する
            '  取込の場合ファイル名のみとする）
            FK01_WriteOpeLog("終了", "")

            '-------------------------------
            'COMMON INI 画面サイズ保存
            '-------------------------------
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ImportDirName", m_sImportDirName)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ImportFileName", m_sImportFileName)
            ' WindowState is saved as its enum value, which Load reads back with CInt. Position
            ' and size are saved even when maximized, but Load ignores them in that case.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)

            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            'ポップアップを閉じる時に最前面にする元フォームのウィンドウハンドルに値が入っていたら
            If Not m_Yobidasimoto_Handle = 0 Then
                Call FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception
            '画面を閉じるときなのでエラーを出さず先に進む（何もしない）
        End Try
    End Sub

    ''***********************************************************
    ''　機能：Validating処理
    ''***********************************************************
    Private Sub txtNrmCtl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFilePath.Validating
        ' Trimming on Validating means the path used by SubMainProc and the file dialog carries no
        ' surrounding spaces.
        Dim txt As GcTextBox
        txt = DirectCast(sender, GcTextBox)
        txt.Text = txt.Text.Trim
    End Sub

    ''***********************************************************
    ''　機能：実行ボタン押下
    ''***********************************************************
    Protected Overrides Sub SubF5Syori()

        ' F5 is the only function button with work behind it; F6 to F11 are enabled in no mode and
        ' have empty bodies.
        Call SubMainProc()
    End Sub
    ''***********************************************************
    ''　機能：追加ボタン押下
    ''***********************************************************
    Protected Overrides Sub SubF6Syori()

    End Sub
    ''***********************************************************
    ''　機能：編集ボタン押下
    ''***********************************************************
    Protected Overrides Sub SubF7Syori()

    End Sub

    ''***********************************************************
    ''  機能：解除ボタン押下
    ''***********************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''***********************************************************
    ''　機能：照会ボタン押下
    ''***********************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''***********************************************************
    ''　機能：終了ボタン押下
    ''***********************************************************
    Protected Overrides Sub SubF10Syori()

    End Sub

    ''***********************************************************
    ''　機能：削除ボタン押下
    ''***********************************************************
    Protected Overrides Sub SubF11Syori()

    End Sub

    ''***********************************************************
    ''　機能：フォーム全体のショートカット設定
    ''***********************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        '**********************
        '*  ローカル定数宣言  
        '**********************

        '**********************
        '*  ローカル変数宣言  
        '**********************
        Dim rtnVal As Integer = -255

        '「JAN」「数量」といったフォーカスの移動を飛ばせたい[0]TabIndexコントロールは、ここに名前を書く
        Dim AryTabStopOffCtlName As New List(Of String)

        ' Returns 0 on success and -255 with PO_ErrMsg filled on an exception. The list is empty,
        ' so no control is excluded from the tab order.
        Try
            PO_ErrMsg = ""

            AryTabStopOffCtlName.Clear()

            Call SetShortcuts(Me, GcShortcut1, AryTabStopOffCtlName.ToArray, True)

            rtnVal = 0

        Catch ex As Exception
            'エラーが出た時はフラグオフにしてすぐに抜ける
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            sf.GetMethod.ReflectedType.ToString & vbCrLf &
                            sf.GetMethod.Name

        Finally
        End Try
        Return rtnVal
    End Function

    ''***********************************************************
    ''　機能：編集状態変更
    ''***********************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        '*****************************
        '* ローカル定数宣言 
        '*****************************

        '*****************************
        '* ローカル変数宣言 
        '*****************************
        Dim ErrMsg As String = ""

        ' Every valid mode sets all seven buttons so no state from the previous mode remains.
        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.FileNameInput
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    ErrMsg = "入力パラメータが不正です。" & vbCrLf &
                            "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' m_Mode is assigned even after the Case Else error, so it always holds the value last
            ' passed in.
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''***************************************************************************************
    ''　機能：メイン処理(フォーカスが飛ぶのでPG制御で動かすときは布団圧しちゃだめです)
    ''***************************************************************************************
    Private Sub SubMainProc()

        Dim rtn As Integer
        Dim ErrMsg As String = ""
        Dim NextMsg As String = ""
        ' Stays False in this method, so Finally always runs SubAfterTorikomiBtn, even after an
        ' early Exit Sub or an exception.
        Dim rtnReserved As Boolean = False
        Dim sImportLogFullPath As String = ""

        Try
            FK01_WriteOpeLog("インポート", "")


            ' The form is disabled during the import to block re-entry. SubAfterTorikomiBtn
            ' re-enables it from Finally, so every exit path restores it.
            Me.Enabled = False
            Me.Refresh()

            '**********************
            '  後処理情報初期化
            '**********************
            m_TorikomiResult.Initialize()     '戻り情報クリア
            m_BgKick.Initialize()

            '***************
            'ファイルあるか
            '***************
            txtFilePath.Text = txtFilePath.Text.Trim
            ' Path errors only set the message and focus target and leave; SubAfterTorikomiBtn
            ' shows the message and returns focus to the path box.
            If txtFilePath.Text = "" Then
                m_TorikomiResult.ErrMsg = "ファイル名を入力して下さい。"
                m_TorikomiResult.FocusCtl = txtFilePath
                Exit Sub
            End If

            If Not (System.IO.File.Exists(txtFilePath.Text)) Then
                m_TorikomiResult.ErrMsg = "指定されたファイルは存在しないか、もしくはアクセス権限がありません。"
                m_TorikomiResult.FocusCtl = txtFilePath
                Exit Sub
            End If

            '**********************
            '  エラーログのファイルのフルパスを作成
            '**********************
            Try
                'エラーログのファイル名の一部（汎用エラー出力で実際のファイル名に追記される）
                Dim sLogFilePath As String = ""
                ' The folder of the input file becomes the log folder. For example, stock.txt in
                ' some folder produces LOT在庫登録エラー_ plus 14 stamp digits plus .txt in that same
                ' folder.
                Com05.Com05_PathSeparate(txtFilePath.Text, sLogFilePath, Nothing)
                Com05.Com05_PathBuild(sLogFilePath, C_ERRLOG_FILENAME & "_" & Format(Now, "yyyyMMddHHmmss") & ".txt", m_sErrLogFullPath)

            Catch ex As Exception
                Dim st = New StackTrace()
                Dim sf = st.GetFrame(0)
                m_TorikomiResult.ErrMsg = "エラーログのファイルのフルパスの作成に失敗しました。" & vbCrLf & vbCrLf &
                                          ex.Message & vbCrLf & vbCrLf &
                                          sf.GetMethod.ReflectedType.ToString & vbCrLf &
                                          sf.GetMethod.Name
                m_TorikomiResult.FocusCtl = txtFilePath
                Exit Sub
            End Try

            Call Com05_PathBuild(gstrMyLogDirNm, C_JIKKOLOG_FILENAME, sImportLogFullPath)
            '***************
            'インポート処理
            '***************
            rtn = DataImport(Me, txtFilePath.Text, m_sErrLogFullPath, sImportLogFullPath, m_TorikomiResult.SyoriCnt, m_TorikomiResult.ErrMsg, NextMsg)

            ' Only codes 0 and 10 go on to the rename and the summary. Every other code leaves
            ' with the message that DataImport set, and for -150 a prompt to press import again is
            ' appended.
            Select Case rtn
                Case -100
                    Exit Sub
                Case -50
                    m_TorikomiResult.Result = enmTorikomiResult.DataErr
                    Exit Sub
                Case -150
                    m_TorikomiResult.Result = enmTorikomiResult.Warikomi
                    m_TorikomiResult.ErrMsg &= vbCrLf & vbCrLf & "再度取込ボタンを押して下さい。"
                    Exit Sub
                Case 0
                    m_TorikomiResult.Result = enmTorikomiResult.Ok
                Case 10
                    m_TorikomiResult.Result = enmTorikomiResult.OkWarning
                Case 100
                    m_TorikomiResult.Result = enmTorikomiResult.Cancel
                    Exit Sub
                Case Else
                    m_TorikomiResult.Result = enmTorikomiResult.Err
                    Exit Sub
            End Select

            ' NextMsg is shown before the rename, so the user reads it before the completion
            ' summary.
            If NextMsg <> "" Then
                MessageBox.Show(NextMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '*******************************
            'ファイル名リネーム（同じものは取り込ませない）
            '*******************************
            Try
                ' The backup name always ends in "_bak.txt". For example, stock.csv becomes
                ' stock_bak.txt in the same folder, whatever the original extension was.
                Dim bakfile As String = Path.GetFileNameWithoutExtension(txtFilePath.Text)
                Dim fileinfo As New FileInfo(txtFilePath.Text)
                Dim bakpath As String = fileinfo.Directory.FullName & "\" & bakfile & "_bak.txt"
                ' An older backup is deleted first because File.Move fails when the target already
                ' exists.
                If System.IO.File.Exists(bakpath) Then
                    File.Delete(bakpath)
                End If
                File.Move(txtFilePath.Text, bakpath)
            Catch ex As Exception
                MessageBox.Show("取込処理は正常に完了しましたが、取り込み済みファイル名を変更できませんでした。" & vbCrLf & vbCrLf &
                                "<エラーの詳細>" & vbCrLf & ex.Message & vbCrLf &
                                vbCrLf & "【重要！】" & vbCrLf & "2重取込を防ぐため、必ず手作業でファイル名を変更しておいて下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

            '******************
            'インポート終了情報
            '******************
            Call MessageBox.Show(m_TorikomiResult.SyoriCnt.ReadCnt & "件中" & m_TorikomiResult.SyoriCnt.WriteCntMei & "件を取込み、" & vbCrLf &
                                 m_TorikomiResult.SyoriCnt.WriteCntDen & "伝票作成しました。",
                                 C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            ' An unexpected exception replaces the message, which SubAfterTorikomiBtn then shows.
            ' Result keeps whatever value it had before the exception.
            m_TorikomiResult.ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If rtnReserved = False Then
                'フォーカスが飛ぶので絶対にダメ
                Call SubAfterTorikomiBtn()
            End If
        End Try
    End Sub

    ''***********************************************************
    ''　機能：取込実行後処理(フォーカスが飛ぶのでPG制御で動かすときは布団圧しちゃだめです)
    ''***********************************************************
    Private Sub SubAfterTorikomiBtn()

        ' All of the work is in Finally, and the order matters. The form is enabled before the
        ' focus check because a child control reports Enabled = False while its form is disabled.
        Dim ErrMsg As String = ""

        Try

        Finally
            '************************
            '* 前に出る
            '************************
            Call FK01_FncToTopGamen(Me.Handle, "")

            '************************
            '* フォーカス設定
            '************************
            Me.Show()
            Me.Enabled = True

            '問題があればエラーが出るが、クラス内の一番最後に行うので空で返すと問題はおこらない
            Try
                If m_TorikomiResult.FocusCtl IsNot Nothing AndAlso
                            m_TorikomiResult.FocusCtl.Enabled = True Then
                    m_TorikomiResult.FocusCtl.Focus()
                End If
                ' Cleared after use so that a later run does not refocus a stale control.
                m_TorikomiResult.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            '*****************************************************************
            '警告がある or 読み込みエラーがある（PGでは何かある）
            '*****************************************************************
            If m_TorikomiResult.Result = enmTorikomiResult.DataErr OrElse
                        m_TorikomiResult.Result = enmTorikomiResult.OkWarning Then
                If m_sErrLogFullPath <> "" Then
                    Try
                        System.Diagnostics.Process.Start("notepad.exe", m_sErrLogFullPath)
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' Shown after the form is back in front and enabled, so the message box is not hidden
            ' behind a disabled window.
            If m_TorikomiResult.ErrMsg <> "" Then
                Call MessageBox.Show(m_TorikomiResult.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The local ErrMsg is still empty here, so the first branch simply takes the
            ' background message. If both held text, the background message would come first.
            If ErrMsg = "" Then
                ErrMsg = m_BgKick.ErrMsg
            ElseIf m_BgKick.ErrMsg <> "" Then
                ErrMsg = m_BgKick.ErrMsg & vbCrLf & vbCrLf & ErrMsg
            End If

            If ErrMsg <> "" Then
                Call MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''***********************************************************
    ''　機能：参照ボタン押下
    ''***********************************************************
    Private Sub btnSansyo_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click
        Dim ErrMsg As String = ""

        Try
            Dim oOFD As OpenFileDialog = New OpenFileDialog

            ' The dialog starts from the current path when the name and the parent folder can both
            ' be resolved. A path that cannot be parsed falls back to the Desktop with no file
            ' name.
            If Trim(txtFilePath.Text) <> "" Then
                Try
                    '----------------------------------------------------------------------
                    'パスや存在しないファイル名が文字列として入ってもエラーにはならないので
                    '親もファイル名も取得に成功すればダイアログにセット、どちらか失敗は初期化
                    '----------------------------------------------------------------------
                    oOFD.FileName = FileIO.FileSystem.GetName(Trim(txtFilePath.Text))
                    oOFD.InitialDirectory = FileIO.FileSystem.GetParentPath(Trim(txtFilePath.Text))
                Catch ex As Exception
                    oOFD.FileName = ""
                    oOFD.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                End Try
            Else
                oOFD.FileName = ""
                oOFD.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            End If

            '[ファイルの種類]
            oOFD.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
            '[ファイルの種類]に表示される選択肢の初期表示を変更する
            '指定するときは、Filterプロパティと組み合わせる
            '1番目の項目がデフォルトで選択されているようにする
            oOFD.FilterIndex = 1
            'タイトルを設定する
            oOFD.Title = "インポートするファイルを指定してください"
            'ダイアログを表示する
            If oOFD.ShowDialog() = DialogResult.OK Then
                ' Focus returns to the path box so its Validating handler trims the chosen path
                ' when the user leaves it.
                txtFilePath.Text = oOFD.FileName
                txtFilePath.Focus()

            End If
        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''***********************************************************
    ''　機能：フォーマット出力ボタン押下
    ''***********************************************************
    Private Sub btnFormat_Click(sender As Object, e As EventArgs) Handles btnFormat.Click
        ' Writes the template workbook. Row 1 holds the note that data starts at row 4, row 2
        ' holds the headers for columns A to L, and row 3 holds the format hints.
        Dim strFullpath As String = ""
        Dim ErrMsg As String = ""
        Dim sfdFormat As System.Windows.Forms.SaveFileDialog = New SaveFileDialog
        Dim package As ExcelPackage = Nothing


        Try
            FK01_WriteOpeLog("出力", "雛形ファイルを出力")

            sfdFormat.FileName = "LOT在庫登録用雛形"
            sfdFormat.Filter = "エクセルファイル(*.xlsx)|*.xlsx"
            sfdFormat.Title = "保存先のファイルを指定してください"

            If sfdFormat.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            strFullpath = sfdFormat.FileName
            Dim fi As New System.IO.FileInfo(strFullpath)

            '既存のファイル名なら削除
            If fi.Exists = True Then
                fi.Delete()
                fi = New System.IO.FileInfo(strFullpath)
            End If
            '開く
            package = New ExcelPackage(fi)

            'ブック名の設定
            Dim worksheet As ExcelWorksheet = package.Workbook.Worksheets.Add("Sheet1")

            worksheet.Cells("A1").Value = "LOT在庫登録用のフォーマットです。４行目から取込を行います。"
            worksheet.Cells("A1").Style.VerticalAlignment = ExcelVerticalAlignment.Top

            Dim intCol As Integer = 1
            ' Sets the font for columns 1 to 12, which are exactly the template columns A to L.
            For i = 1 To 12
                worksheet.Column(i).Style.Font.Name = "Meiryo UI"
                worksheet.Column(i).Style.Font.Size = 10
            Next
            ' Centers and wraps the header and hint rows, so the multi-line hints in C3, E3 and K3
            ' show their line breaks.
            worksheet.Cells(2, 1, 3, 12).Style.HorizontalAlignment = ExcelHorizontalAlignment.Center
            worksheet.Cells(2, 1, 3, 12).Style.VerticalAlignment = ExcelVerticalAlignment.Top
            worksheet.Cells(2, 1, 3, 12).Style.WrapText = True
            '１列目
            worksheet.Column(intCol).Width = 13
            worksheet.Column(intCol).Style.Numberformat.Format = "@"
            worksheet.Cells("A2").Value = "伝票日付"
            worksheet.Cells("A3").Value = "yyyyMMdd"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 13
            worksheet.Column(intCol).Style.Numberformat.Format = "@"
            worksheet.Cells("B2").Value = "入庫日"
            worksheet.Cells("B3").Value = "yyyyMMdd"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 14
            worksheet.Column(intCol).Style.Numberformat.Format = "@"
            worksheet.Cells("C2").Value = "入庫先倉庫"
            worksheet.Cells("C3").Value = "登録済み" & System.Environment.NewLine &
                                          "倉庫コード"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 20
            worksheet.Column(intCol).Style.Numberformat.Format = "@"
            worksheet.Cells("D2").Value = "商品ｺｰﾄﾞ"
            worksheet.Cells("D3").Value = "マスタ登録済商品ｺｰﾄﾞ"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 20
            worksheet.Column(intCol).Style.Numberformat.Format = "@"
            worksheet.Cells("E2").Value = "LOTNo"
            worksheet.Cells("E3").Value = "半角英数12桁まで" & System.Environment.NewLine &
                                          "LOT商品以外は空白可"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 13
            worksheet.Column(intCol).Style.Numberformat.Format = "@"
            worksheet.Cells("F2").Value = "賞味期限"
            worksheet.Cells("F3").Value = "yyyyMMdd"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 20
            worksheet.Column(intCol).Style.Numberformat.Format = "@"
            worksheet.Cells("G2").Value = "備考"
            worksheet.Cells("G3").Value = "全角10桁/半角20桁"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 20
            worksheet.Column(intCol).Style.Numberformat.Format = "@"
            worksheet.Cells("H2").Value = "備考2"
            worksheet.Cells("H3").Value = "全角10桁/半角20桁"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 20
            worksheet.Cells("I2").Value = "数量"
            worksheet.Cells("I3").Value = "数値"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 20
            worksheet.Cells("J2").Value = "重量"
            worksheet.Cells("J3").Value = "数値"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 20
            worksheet.Cells("K2").Value = "原単価区分"
            worksheet.Cells("K3").Value = "半角大文字" & System.Environment.NewLine &
                                          "「P」か「K」"
            '列を加算
            intCol += 1
            worksheet.Column(intCol).Width = 20
            worksheet.Cells("L2").Value = "単価"
            worksheet.Cells("L3").Value = "数値"

            ' Row heights are multiples of 15 points: row 1 is taller for the note and row 3 is
            ' taller for the wrapped hints.
            worksheet.Row(1).Height = 15 * 2.55
            worksheet.Row(2).Height = 15 * 0.95
            worksheet.Row(3).Height = 15 * 3.8

            ' The workbook is saved before COM08_OpenFile opens it, so the file shown is the
            ' finished template.
            package.Save()
            COM08_OpenFile(strFullpath)
        Catch ex As Exception
            Dim st = New StackTrace()
            Dim sf = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            ' The package is disposed in Finally so the file is released even when building the
            ' workbook fails.
            If package IsNot Nothing Then package.Dispose()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

End Class
