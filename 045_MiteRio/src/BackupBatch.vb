' Runs an unattended database backup: it builds a monthly log path, reads the backup folder and
' generation count from stored settings, shifts existing numbered backups up one slot, writes a
' fresh backup, and can then copy it to a second folder. BatchBackup drives the sequence.
' InitHensu runs first so the shared module fields start empty and the generation count starts at
' its default. GetBackupSettei fills m_backupDir and m_rirekiSu, and BatchCopy reuses the
' m_backupFileNm and m_backupPath that BatchBackup set. Every step reports through WriteLog, which
' drops messages until m_logFilePath is set.
Option Explicit On

Module BackupBatch
    ''' <summary>
    ''' Empty until BatchBackup builds it, and WriteLog writes nothing while it is blank.
    ''' </summary>
    Private m_logFilePath As String = ""

    ''' <summary>
    ''' Clears paths from any earlier run; m_rirekiSu falls back to MC_RIREKI_SU unless the settings
    ''' override it.
    ''' </summary>
    Public Sub InitHensu()
        m_rirekiSu = MC_RIREKI_SU
        m_dafaultFileNm = ""
        m_backupDir = ""
        m_backupFileNm = ""
        m_backupPath = ""
        m_copyDir = ""
        m_copyPath = ""

    End Sub

    Public Sub BatchBackup(PI_NeedCopy As Boolean)
        Dim lc_ErrMsg As String = ""

        Try
            InitHensu()

            ' The name carries a six-digit year-month under the invariant culture, so there is one
            ' log per month, matching the six-question-mark pattern passed for old-log removal. If
            ' the path cannot be built, a message box reports it because there is no log to write
            ' to.
            If Com05_PathBuild(gstrMyLogDirNm, "BatchBackUp_" &
                       Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log",
                       m_logFilePath) <> 0 Then
                MessageBox.Show("バックアップログのファイルパス作成に失敗しました",
                         "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            Else
                ' 古いログ削除
                FK01_KillOldLog("BatchBackUp_??????.log")
            End If

            WriteLog("-----------------------")
            WriteLog("バックアップを開始します")

            If GetBackupSettei(lc_ErrMsg) < 0 Then
                Exit Try
            End If

            m_dafaultFileNm = gcnnMain.DatabaseNm & ".bak"
            m_backupFileNm = m_dafaultFileNm

            Dim lc_path1 As String = ""
            Dim lc_path2 As String = ""

            '新しいファイルから、すでに存在するファイルの一個前までをコピー
            Dim lc_end As Integer = 0
            ' Traced with m_rirekiSu = 5: the first loop probes _2 to _4 and stops at the first
            ' missing file, so lc_end is the last contiguous slot (1 if _2 is missing, 4 if all
            ' exist). The second loop copies downward, _4 to _5, then _3 to _4, then _2 to _3, so
            ' each file is copied before it is overwritten. Slot _5 is overwritten, so the oldest
            ' generation drops out.
            lc_end = m_rirekiSu - 1
            For cnt As Integer = 2 To m_rirekiSu - 1
                Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & "_" & cnt & ".bak", lc_path1)
                If Not System.IO.File.Exists(lc_path1) Then
                    lc_end = cnt - 1
                    Exit For
                End If
            Next

            For cnt As Integer = lc_end To 2 Step -1
                Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & "_" & cnt & ".bak", lc_path1)
                Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & "_" & cnt + 1 & ".bak", lc_path2)
                If System.IO.File.Exists(lc_path1) Then
                    System.IO.File.Copy(lc_path1, lc_path2, True)
                    lc_path1 = lc_path2
                End If
            Next

            ' The current base file moves into slot _2, which frees the base name for the new
            ' backup below.
            Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & ".bak", lc_path1)
            Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & "_" & 2 & ".bak", lc_path2)
            If System.IO.File.Exists(lc_path1) Then
                System.IO.File.Copy(lc_path1, lc_path2, True)
                lc_path1 = lc_path2
            End If

            Com05_PathBuild(m_backupDir, m_backupFileNm, m_backupPath)
            ' Any nonzero result counts as failure, and the connection's error text becomes the
            ' logged message.
            If gcnnMain.BackupToDisc(m_backupPath, True) <> 0 Then
                lc_ErrMsg = gcnnMain.ErrorMessage
                Exit Try
            End If

            WriteLog("バックアップ終了")
            WriteLog(m_backupPath & "でバックアップファイルを作成しました")

            If PI_NeedCopy Then
                BatchCopy()
            Else
                WriteLog("コピーの指定はありません。終了します。")
            End If
        Catch ex As Exception
            ' Frame 0 is this method, so the log records the module and method where the exception
            ' landed.
            Dim lc_st As StackFrame = New StackTrace().GetFrame(0)
            lc_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        lc_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        lc_st.GetMethod.Name
        Finally
            ' A successful run leaves lc_ErrMsg empty, so these closing lines appear only after a
            ' failure.
            If lc_ErrMsg <> "" Then
                WriteLog(lc_ErrMsg)
                WriteLog("バックアップを終了します")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 otherwise, with the reason in PO_ErrMsg. A missing or blank
    ''' BackupDir setting or a failed folder check stops it, while BackupRirekiSu is optional.
    ''' </summary>
    Private Function GetBackupSettei(ByRef PO_ErrMsg As String) As Integer
        GetBackupSettei = -255
        Dim lc_working As String = ""

        Try
            PO_ErrMsg = ""

            If FK01_GetUnyoInfoOne(gstrPgID, "", "BackupDir", lc_working, PO_ErrMsg, "", "", "") < 0 Then
                PO_ErrMsg = "作成先フォルダの設定の取得に失敗しました" & vbNewLine & PO_ErrMsg
                Exit Try
            End If

            If lc_working.Trim = "" Then
                PO_ErrMsg = "作成先フォルダの設定がありません"
                Exit Try
            Else
                m_backupDir = lc_working.Trim
            End If

            If Com05_CheckFolderExist(m_backupDir, False) <> 0 Then
                PO_ErrMsg = "作成先フォルダの存在チェックに失敗しました" & vbNewLine & m_errCom05
                Exit Try
            End If

            '世代数の読込み
            FK01_GetUnyoInfoOne(gstrPgID, "", "BackupRirekiSu", lc_working, PO_ErrMsg, "", "", "")
            If lc_working <> "" AndAlso IsNumeric(lc_working) Then
                m_rirekiSu = CInt(lc_working)
            End If

            ' Cleared because the optional read above may have left a message that the caller
            ' would treat as an error.
            PO_ErrMsg = ""
            GetBackupSettei = 0

        Catch ex As Exception
            Dim lc_st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        lc_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        lc_st.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' Repeats the rotation done in BatchBackup without writing a backup, and reports failure as
    ''' -255 with PO_ErrMsg instead of through the log.
    ''' </summary>
    Private Function SetPath(ByRef PO_ErrMsg As String) As Integer
        SetPath = -255

        Try
            PO_ErrMsg = ""

            m_dafaultFileNm = gcnnMain.DatabaseNm & ".bak"

            Dim lc_path1 As String = ""
            Dim lc_path2 As String = ""

            Dim lc_end As Integer = 0
            m_backupFileNm = m_dafaultFileNm
            '新しいファイルから、すでに存在するファイルの一個前までをコピー
            lc_end = m_rirekiSu - 1
            For cnt As Integer = 2 To m_rirekiSu - 1
                Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & "_" & cnt & ".bak", lc_path1)
                If Not System.IO.File.Exists(lc_path1) Then
                    lc_end = cnt - 1
                    Exit For
                End If
            Next

            For cnt As Integer = lc_end To 2 Step -1
                Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & "_" & cnt & ".bak", lc_path1)
                Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & "_" & cnt + 1 & ".bak", lc_path2)
                If System.IO.File.Exists(lc_path1) Then
                    System.IO.File.Copy(lc_path1, lc_path2, True)
                    lc_path1 = lc_path2
                End If
            Next

            Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & ".bak", lc_path1)
            Com05_PathBuild(m_backupDir, gcnnMain.DatabaseNm & "_" & 2 & ".bak", lc_path2)
            If System.IO.File.Exists(lc_path1) Then
                System.IO.File.Copy(lc_path1, lc_path2, True)
                lc_path1 = lc_path2
            End If

            SetPath = 0

        Catch ex As Exception
            Dim lc_st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        lc_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        lc_st.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' Copies the finished backup under the same file name into the CopyDir folder; each failure is
    ''' logged in Finally rather than raised.
    ''' </summary>
    Private Sub BatchCopy()
        Dim lc_ErrMsg As String = ""

        Try
            WriteLog("コピーを開始します")

            Dim lc_working As String = ""
            If FK01_GetUnyoInfoOne(gstrPgID, "", "CopyDir", lc_working, lc_ErrMsg, "", "", "") < 0 Then

                lc_ErrMsg = "コピー先フォルダの設定の取得に失敗しました" & vbNewLine & lc_ErrMsg
                Exit Try
            End If

            If lc_working.Trim = "" Then
                lc_ErrMsg = "コピー先フォルダの設定がありません"
                Exit Try
            End If

            If Com05_CheckFolderExist(lc_working, False) <> 0 Then
                lc_ErrMsg = "コピー先フォルダの存在チェックに失敗しました" & vbNewLine & m_errCom05
                Exit Try
            End If

            m_copyDir = lc_working

            Com05_PathBuild(m_copyDir, m_backupFileNm, m_copyPath)

            ' Comparing the built paths stops the backup from being copied onto itself when both
            ' settings name the same folder.
            If m_backupPath = m_copyPath Then
                lc_ErrMsg = "バックアップ先と同じ場所にコピーはできません"
                Exit Try
            End If

            System.IO.File.Copy(m_backupPath, m_copyPath, True)

            WriteLog("コピー終了")

            WriteLog(m_copyPath & "でバックアップコピーを作成しました")

        Catch ex As Exception
            Dim lc_st As StackFrame = New StackTrace().GetFrame(0)
            lc_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        lc_st.GetMethod.ReflectedType.ToString & vbNewLine &
                        lc_st.GetMethod.Name
        Finally
            If lc_ErrMsg <> "" Then
                WriteLog(lc_ErrMsg)
                WriteLog("コピーを終了します")
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Opens the log in append mode for each message, writes one timestamped line and closes it at
    ''' once. Blank messages are skipped.
    ''' </summary>
    Private Sub WriteLog(PI_Message As String)
        Dim lc_writer As System.IO.StreamWriter = Nothing

        Try
            If PI_Message.Trim = "" Or m_logFilePath.Trim = "" Then
                Exit Try
            End If

            lc_writer = New System.IO.StreamWriter(m_logFilePath, True)

            lc_writer.WriteLine("<" & Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "> " & PI_Message)
            lc_writer.Close()
            lc_writer.Dispose()
            lc_writer = Nothing

        Catch ex As Exception
        Finally
            ' A writer is still open here only if writing failed, because the success path sets it
            ' to Nothing; logging errors are swallowed so they cannot stop the backup.
            If lc_writer IsNot Nothing Then
                lc_writer.Close()
                lc_writer.Dispose()
            End If
        End Try
    End Sub
End Module
