' Launches the operation-log program from the menu form and disposes the form's components. The
' click handler looks up program "C16" in m_dsPg. If that program is already displayed or already
' running, it brings it to the front instead of starting another copy. Otherwise it checks launch
' control (skipped when the terminal is "AS01"), starts the executable with company, operator and
' terminal arguments, and polls ReadPgHandle until the new program reports in. Every exit passes
' through the Finally block, which re-enables the form, stops the animation and shows strMsg if it
' is not empty.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Buttons
Imports GrapeCity.Win.CalendarCombo.CalendarFieldEnums
Imports GrapeCity.Win.CalendarCombo
Imports System.ComponentModel

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。

#Region "操作ログプログラムの起動"
    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     操作ログプログラムの起動処理 </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------
    Private Sub menuItemOpelog_Click(sender As Object, e As EventArgs) Handles menuItemOpelog.Click
        ' strMsg carries any failure or refusal text to the Finally block, so setting it before
        ' Exit Sub is how a problem reaches the user.
        Dim strMsg As String = ""
        Dim sequence As Integer
        Dim IsSuspending As Boolean
        Dim hMainWnd As IntPtr

        Try
            strMsg = ""
            Dim wstrGidCd As String = ""
            Dim wstrGidName As String = ""

            '前画面(タブ)のPGIDリセット
            mstrPgid = ""

            ' The form stays disabled with a wait cursor while launching, which blocks repeated
            ' clicks; the Finally block restores it.
            Me.Enabled = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            '処理中のアニメーションバーを表示
            Ani_ProgressRev1.StartDsp()

            '対象のプログラムID
            sender.GetType()
            Const prgid As String = "C16"

            'm_dsPg内で対象プログラムのデータを検索
            Dim drPg As DataRow = m_dsPg.Tables(0).Rows.Find("C16")
            ' Without a program row there is no name or exe to launch, so the handler stops and
            ' reports this.
            If drPg Is Nothing Then
                strMsg = "クリックしたボタンのプログラム情報が見つかりません"
                Exit Sub
            End If

            'プログラム名を取得
            Dim strPgName As String = Trim(drPg.Item("PG_NM"))
            'exe名を取得
            Dim strExeName As String = "FkHb_" & CStr(drPg.Item("PG_ID")) & ".exe"

            '起動予定のプロセスがもうすで起動されていないかチェック
            sequence = FK01_FncCheckHyojiPG("C16", hMainWnd, strMsg)
            ' A result of 15 means the program is already displayed; hMainWnd then holds its
            ' window, which is brought to the top and no new process is started.
            If sequence = 15 Then
                If FK01_FncToTopGamen(hMainWnd, strMsg) < 0 Then
                    Exit Sub
                End If
                Me.Enabled = True
                Me.Cursor = Windows.Forms.Cursors.Default
                Ani_ProgressRev1.EndDsp()
                Exit Sub
            End If

            Dim strExePathName As String = ""
            ' The full path built here is compared against each running process's module path
            ' below.
            Call Com05_PathBuild(FK01.gstrExeDirNm, strExeName, strExePathName)

            'プロセスチェック
            Try
                Dim ps() As System.Diagnostics.Process
                Dim p As System.Diagnostics.Process
                ' Searches by exe name without the extension, e.g. "FkHb_C16.exe" becomes
                ' "FkHb_C16" when PG_ID is C16; only a process whose module path equals
                ' strExePathName is activated.
                ps = System.Diagnostics.Process.GetProcessesByName(strExeName.Replace(".exe", ""))
                For Each p In ps
                    Dim strPath As String
                    Try
                        strPath = p.MainModule.FileName
                    Catch exp As System.ComponentModel.Win32Exception
                        ' Reading another process's module can raise Win32Exception; the empty
                        ' path simply fails the comparison, so that process is skipped.
                        strPath = ""
                    End Try
                    If strPath = strExePathName Then
                        FK01_WriteJikkoLog("プロセスからアクティブにしました " & strExePathName)
                        AppActivate(p.Id)
                        Me.Enabled = True
                        Me.Cursor = Windows.Forms.Cursors.Default
                        Ani_ProgressRev1.EndDsp()
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
                'エラーの場合は何もしない
            End Try

            '引数作成
            Dim strArg As String = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName

            'タブレットの場合、起動制御は行わない
            If gstrTanmatu <> "AS01" Then

                '起動予定のプログラムが他端末ですでに起動されていないかチェック
                sequence = FK01_FncEntry_PGID(prgid, wstrGidCd, wstrGidName, strMsg, IsSuspending)
                ' 0 means the launch was registered and mstrPgid records it; a positive result
                ' means another program blocks it, and IsSuspending picks which message to show; a
                ' negative result exits with whatever strMsg the call set.
                Select Case sequence
                    Case 0
                        '指定されたプログラムＩＤの起動制御登録
                        mstrPgid = prgid
                    Case Is > 0
                        If IsSuspending Then
                            strMsg = "『" & wstrGidName & "』 が表示中のため、" & vbCrLf &
                                                         "『" & strPgName & "』 を起動することはできません。"
                        Else
                            strMsg = "他の端末で 『" & wstrGidName & "』 が起動されているため、" & vbCrLf &
                                     "この端末で 『" & strPgName & "』 を起動することはできません。"
                        End If
                        Exit Sub
                    Case Else
                        Exit Sub
                End Select
            End If

            'プログラムの起動
            Dim objProcess As System.Diagnostics.Process
            objProcess = System.Diagnostics.Process.Start(strExePathName, strArg)

            If objProcess Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf &
                         strMsg
                Exit Sub
            End If
            ' Disposing releases only this Process object; the started program keeps running.
            objProcess.Dispose()

            '他プログラム起動中アニメーション表示用バックグランドワーカー
            bgWorker.RunWorkerAsync()

            Dim iLoopCount = 0

            ' Checks every 100 ms: 0 means ready and 15 means not yet. After 50 retries (about 5
            ' seconds of sleep) it stops waiting without an error; any other result exits with
            ' strMsg.
            While True
                '------------------------------------------------------
                'プログラム起動完了待ち
                '------------------------------------------------------
                System.Threading.Thread.Sleep(100)

                sequence = ReadPgHandle(prgid, strMsg)

                If sequence = 0 Then
                    Exit While

                ElseIf sequence = 15 Then
                    iLoopCount += 1
                    If iLoopCount > 50 Then
                        Exit While
                    End If
                Else
                    Exit Sub
                End If

                '------------------------------------------------------
            End While


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its class and
            ' method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally

            Me.Enabled = True
            Me.Cursor = Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on an explicit dispose, not during
        ' finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
