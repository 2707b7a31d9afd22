' Handles the main menu form's events. The side-panel buttons highlight themselves and switch two
' tab controls by matching Tag strings. Two recursive functions hide menu items by program ID or
' by database-server mode. The File and Help items open modal dialogs, start external programs or
' open manuals, and some first ask FK01_FncCheckHyojiPG whether other screens are open. Waiting on
' a started program is done by polling ReadPgHandle every 100 ms, either on the background worker
' or inline on the UI thread. Most handlers put any exception text into strMsg and show it from
' Finally.
Option Strict On
Option Explicit On

Imports System.Threading
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Framework.InputMan.v34
Imports GrapeCity.Win.Editors

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    '-------------------------- Const --------------------------------------------------------------------

    '-------------------------- Member --------------------------------------------------------------------

#Region " メニュー画面用変数 "
    '---- V.041 ----------->>>>>
    'Inputman v34対応
    '---- V.041 -----------<<<<<
#End Region


#Region " インターフェース "

    ''' <summary>
    ''' Shared by all eight side-panel buttons. The clicked button's Tag picks the page to show in
    ''' each of the two tab controls.
    ''' </summary>
    Private Sub btnMenuUri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnMenuUri.Click, btnMenuKai.Click, btnMenuSir.Click, btnMenuZai.Click, btnMenuSys.Click, _
                btnMenuGai.Click, btnMenuRireki.Click, btnMenuMst.Click
        ' Empty means no error. Any text placed here is shown by Finally, including text set just
        ' before an Exit Sub.
        Dim strMsg As String = ""

        ' -1 means no page matched, so the selection in that tab control is left unchanged.
        Dim selectTabPgIndex As Integer = -1
        Dim selectTabTyouhyouIndex As Integer = -1
        Try
            ' The cast assumes the sender is a Button, which holds for every control listed in
            ' Handles.
            Dim btn As Button = CType(sender, Button)
            ' Controls are compared by Name, so exactly the clicked button gets the darker colour
            ' and every other control in the panel is reset to SteelBlue.
            For Each c As Control In Me.pnlflowMenu.Controls
                If btn.Name = c.Name Then
                    c.BackColor = Color.FromArgb(40, 74, 102)
                Else
                    c.BackColor = Color.SteelBlue
                End If
            Next

            'タブコントロールの選択を強制
            For i = 0 To tabMenu.TabCount - 1
                ' There is no Exit For here, so the last matching page wins. VB treats a Nothing
                ' Tag as equal to "", so untagged buttons match untagged pages.
                If CType(btn.Tag, String) = CType(tabMenu.TabPages(i).Tag, String) Then
                    selectTabPgIndex = i
                End If
            Next

            'タブコントロールの選択を強制
            For i = 0 To TabTyouhyou.TabCount - 1
                ' The first matching page is used. When nothing matches, each miss has already set
                ' the index to the last page, so the last page becomes the fallback. With 4 pages
                ' and no match the index ends at 3; it stays -1 only when the control has no
                ' pages.
                If CType(btn.Tag, String) = CType(TabTyouhyou.TabPages(i).Tag, String) Then
                    selectTabTyouhyouIndex = i
                    Exit For
                Else
                    selectTabTyouhyouIndex = TabTyouhyou.TabCount - 1
                End If
            Next
            '※コードで指定しないと選択されない場合があります
            If selectTabPgIndex <> -1 Then tabMenu.SelectedTab = tabMenu.TabPages(selectTabPgIndex)
            If selectTabTyouhyouIndex <> -1 Then TabTyouhyou.SelectedTab = TabTyouhyou.TabPages(selectTabTyouhyouIndex)
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with this
            ' class and method name rather than with where the exception was thrown.
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region


#Region " バックグラウンド処理 "
    ''' <summary>
    ''' Runs on the worker thread and only waits; it touches no controls. The form's disabled state
    ''' is undone in RunWorkerCompleted.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        Dim strMsg As String = ""
        Try
            e.Result = -255
            Dim intRtn As Integer = -255
            ' 前画面を閉じ終わるまでここで待つ（最大で約１０秒）
            If FK01.gstrTanmatu = "AS01" Then
                Thread.Sleep(50)
            Else
                ' Counts only the "not yet" replies. The loop leaves once the count passes 100, so
                ' at most about 101 polls of 100 ms, roughly 10 seconds, before giving up quietly.
                Dim intCount As Integer = 0
                Do
                    Thread.Sleep(100)       'WAIT
                    ' ReadPgHandle returns 0 once the started program has registered its window in
                    ' C14_ACTIVE_PG, 15 while it has not yet, and any other value on error.
                    intRtn = ReadPgHandle(mstrPgid, strMsg)
                    ' The poll uses mstrPgid, the ID of the program being waited for.
                    Select Case intRtn
                        Case 0
                            '前画面は消えた
                            Exit Do
                        Case 15
                            intCount += 1
                            If intCount > 100 Then
                                'タイムオーバー
                                Exit Do
                            End If
                        ' Any other return ends the wait at once. Finally still runs and shows
                        ' whatever ReadPgHandle put into strMsg.
                        Case Else
                            '異常
                            Exit Sub
                    End Select
                Loop
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            ' This message box is raised from the worker thread, not the UI thread.
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
                                        Handles bgWorker.ProgressChanged
    End Sub

    ''' <summary>
    ''' The form is re-enabled, the default cursor restored and the progress animation ended in
    ''' Finally, so this happens however DoWork ended.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        Dim strMsg As String = ""
        Try

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region


#Region " メニューイベント "

    ''' <summary>
    ''' 処理メニュー表示設定（非表示メニューの削除）
    ''' </summary>
    ''' <param name="targetMenuItem">   対象メニュー </param>
    ''' <returns>               0=OK              </returns> 
    ''' <remarks></remarks>
    Private Function SetSyoriToolStrip(targetMenuItem As ToolStripMenuItem) As Integer
        ' Stays -255 if an exception is caught; 0 is set only after every item has been visited.
        SetSyoriToolStrip = -255

        Dim strMsg As String = ""

        Try

            ' Children are handled depth-first: a submenu's own items are processed before the
            ' submenu item itself is checked.
            For cnt = 0 To targetMenuItem.DropDownItems.Count - 1
                ' The check is on the exact type name, so separators and any subclass of
                ' ToolStripMenuItem are skipped.
                If targetMenuItem.DropDownItems(cnt).GetType.Name = "ToolStripMenuItem" Then

                    Dim targetToolStrip As ToolStripMenuItem = CType(targetMenuItem.DropDownItems(cnt), ToolStripMenuItem)

                    'サブメニューがある場合
                    If targetToolStrip.DropDownItems.Count <> 0 Then
                        ' The recursive result is ignored. An exception inside it is reported by
                        ' that call's own Finally, and this loop then carries on.
                        SetSyoriToolStrip(targetToolStrip)
                    End If

                    If Not targetToolStrip.Tag Is Nothing Then
                        ' The Tag holds the program ID used for the lookup in m_mihaPgID.
                        Dim strPG As String = targetToolStrip.Tag.ToString
                        ' gunyMIHARAI_OPTION is converted again for every tagged item. A
                        ' non-numeric value throws, and the loop stops at the first tagged item.
                        If CInt(gunyMIHARAI_OPTION) = 0 Then
                            If m_mihaPgID.Contains(strPG) Then
                                ' Items are only ever hidden here, never made visible again, so
                                ' running this twice has no further effect.
                                targetToolStrip.Visible = False
                            End If
                        End If

                    End If

                End If
            Next

            SetSyoriToolStrip = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' 処理メニュー表示設定(処理メニュー以外のメニュー）
    ''' </summary>
    ''' <param name="targetMenuItem">   対象メニュー </param>
    ''' <returns>               0=OK              </returns> 
    ''' <remarks></remarks>
    Private Function SetSyoriToolStrip_other(targetMenuItem As ToolStripMenuItem) As Integer
        ' Same walk and result codes as SetSyoriToolStrip, but the visibility rules here depend on
        ' the database-server mode.
        SetSyoriToolStrip_other = -255

        Dim strMsg As String = ""

        Try

            For cnt = 0 To targetMenuItem.DropDownItems.Count - 1
                If targetMenuItem.DropDownItems(cnt).GetType.Name = "ToolStripMenuItem" Then

                    Dim targetToolStrip As ToolStripMenuItem = CType(targetMenuItem.DropDownItems(cnt), ToolStripMenuItem)

                    'サブメニューがある場合
                    If targetToolStrip.DropDownItems.Count <> 0 Then
                        ' Nested submenus are passed to SetSyoriToolStrip. The text-based rules
                        ' below therefore apply only to direct children of targetMenuItem.
                        SetSyoriToolStrip(targetToolStrip)
                    End If

                    'メニュー表示設定
                    'ライセンス追加・延長　サーバ情報確認後追加
                    If targetToolStrip.Text = "ライセンス追加・延長" Then
                        ' Shown only in Self server mode; hidden in every other mode.
                        If gcnnMain.m_DBServerFl <> Com01Def.genmDBServerFl.Self Then targetToolStrip.Visible = False
                    End If

                    'ローカルのみ使用可能　サーバ情報確認後追加
                    If targetToolStrip.Text = "自動更新設定(&J)" Then
                        ' This item and the one below are the reverse case: hidden in Self mode
                        ' and kept in every other mode.
                        If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then targetToolStrip.Visible = False
                    End If

                    'ローカルのみ使用可能　サーバ情報確認後追加
                    If targetToolStrip.Text = "リモート保守ソフト" Then
                        If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then targetToolStrip.Visible = False
                    End If
                End If
            Next

            SetSyoriToolStrip_other = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function


#Region " メニューメソッド 「ファイル」 "

    ''' <summary>
    ''' Opens the company settings dialog once no other screen is open. It then reloads operating
    ''' info and rebuilds the buttons, status bar and layout to match.
    ''' </summary>
    Private Sub menuItemKaisya_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles menuItemKaisya.Click
        Dim intRtn As Integer = -1
        Dim strMsg As String = ""
        Dim pHandle As IntPtr
        Try
            ''画面起動チェック
            intRtn = FK01_FncCheckHyojiPG("", pHandle, strMsg)                     '警告１
            If intRtn < 0 Then
                ' The error is shown here, so Finally shows the same text a second time.
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            ElseIf intRtn = 15 Then
                MessageBox.Show("表示中の画面があります。" & vbNewLine & _
                                "先に全ての画面を閉じてください。", C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim fKaisya As New frmKaisyaSet
            ' The dialog is modal, so the refresh below runs only after it closes.
            fKaisya.ShowDialog()
            fKaisya.Dispose()

            ' ウィンドウキャプション(Form)の表示
            Me.Text = "メインメニュー    " & gstrFormCaption

            ' Each step below stops at its first negative result, leaving the later steps undone.
            ' Finally shows whatever text the failing step left in strMsg.
            intRtn = FK01_GetUnyoInfoComm(strMsg)
            If intRtn < 0 Then Exit Sub

            ' 00:会計ソフト付／02:本体のみ （該当項目が「01：なし」の場合：「AssetSuper会計出荷」ボタン押下不可）（V.007）
            If CInt(gunyKAIKEI_SOFT) = 0 Then
                ' The button is only hidden, never re-shown, so it stays hidden for the rest of
                ' the session.
                btnMenuKai.Visible = False
            End If

            'メニュー表示設定
            intRtn = SetSyoriBtn(strMsg)
            If intRtn < 0 Then Exit Sub

            'ログインボタン　初期表示
            intRtn = Login_InitButton(strMsg)
            If intRtn < 0 Then Exit Sub

            'ステータスバーにログイン者名称設定
            If gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                ' The connection label follows the server mode: Cloud, Self, or anything else
                ' shown as LAN.
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : SQL Azure"
            ElseIf gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Self Then
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : SQL Azure(Self)"
            Else
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " & gstrTanmatuName & "  /Connection : LAN"
            End If
            stlblTanmatu.Text = stlblTanmatu.Text & "  /ﾛｸﾞｲﾝ ： " & gstrInpMan & " " & m_InpManNm
            ' Only the ".txt" part is dropped from the version-check file name, so "ver1.txt"
            ' appears as "ver1".
            stlblTanmatu.Text = stlblTanmatu.Text & "  / " & m_VerChkFileNm.Replace(".txt", "")

            '---- V.041 ----------->>>>>
            'Inputman v34対応
            If pnlDoc.Visible Then
                ' Hiding the panel makes the Visible guards true only once, so the form
                ' shrinks by the stored panel width a single time. C_npnlDocWidth must hold the
                ' panel's width from before it was zeroed.
                pnlDoc.Width = 0
                Me.Width = Me.Width - C_npnlDocWidth
                pnlDoc.Visible = False
            End If
            If pnlInfo.Visible Then
                pnlInfo.Width = 0
                Me.Width = Me.Width - C_npnlInfoWidth
                pnlInfo.Visible = False
            End If
            '---- V.041 -----------<<<<<

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Writes an operation-log entry before opening the terminal status dialog modally.
    ''' </summary>
    Private Sub menuItemTanmatu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemTanmatu.Click
        Dim strMsg As String = ""
        Try
            Call FK01_WriteOpeLog("起動", "端末稼働状況表示")
            Dim tanmatuState As New frmTanmatuState
            tanmatuState.ShowDialog()
            tanmatuState.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub menuItemAutoUpdate_Click(sender As System.Object, e As System.EventArgs) Handles menuItemAutoUpdate.Click

        Dim strMsg As String = ""
        Try
            Dim AutoUpdate As New frmAutoUpdate
            AutoUpdate.ShowDialog()
            AutoUpdate.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub menuItemLicense_Click(sender As System.Object, e As System.EventArgs) Handles menuItemLicense.Click

        Dim strMsg As String = ""
        Try

            '引数編集
            Dim strExeMei As String
            Dim strExeFullPath As String = ""

            ' The executable is looked up by name in gstrExeDirNm. The path is built by
            ' Com05_PathBuild into strExeFullPath.
            strExeMei = "FkHb_C02.exe"

            Com05_PathBuild(gstrExeDirNm, strExeMei, strExeFullPath)

            'プログラムの起動
            If System.Diagnostics.Process.Start(strExeFullPath) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Starts the company-data creation program and then blocks the UI thread until its window
    ''' registers or about 5 seconds pass.
    ''' </summary>
    Private Sub menuItemInsKaisya_Click(sender As System.Object, e As System.EventArgs) Handles menuItemInsKaisya.Click
        Dim strMsg As String = ""
        Dim pHandle As IntPtr

        Try
            ' The form stays disabled during the inline polling below. Finally re-enables it on
            ' every exit path, including Exit Sub.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' コマンドライン編集
            Dim strCmdLine As String
            ' The first argument is the fixed user code 9999, followed by the current user, the
            ' terminal code and the terminal name, separated by spaces.
            strCmdLine = "9999 " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName

            ''画面起動チェック
            Dim intRtn As Integer = FK01_FncCheckHyojiPG("C01", pHandle, strMsg)        '警告１(Ｃ01：会社データ作成)
            If intRtn < 0 Then
                ' Leaves without showing anything here; any text the check put into strMsg is
                ' shown by Finally.
                Exit Sub
            ElseIf intRtn = 15 Then
                MessageBox.Show("会社データ作成表示中です。先に閉じてください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'プログラムの起動
            If System.Diagnostics.Process.Start(m_exePath__InsKaisya, strCmdLine) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If

            ' Polls up to 51 times at 100 ms each (count passes 50) before continuing silently.
            Dim intCount As Integer = 0
            Do
                Thread.Sleep(100)            'WAIT

                intRtn = ReadPgHandle("C01", strMsg)    '会社データ作成

                ' Only this second call's result reaches the Select below.
                intRtn = ReadPgHandle("C01", strMsg)    '会社データ作成　名前入力

                Select Case intRtn
                    Case 0
                        '閉じた
                        Exit Do
                    Case 15
                        intCount += 1
                        If intCount > 50 Then
                            'タイムオーバー
                            Exit Do
                        End If
                    Case Else
                        '異常
                        Exit Sub
                End Select
            Loop
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Logs the launch and then opens the company-data deletion dialog modally.
    ''' </summary>
    Private Sub menuItemDelKaisya_Click(sender As System.Object, e As System.EventArgs) Handles menuItemDelKaisya.Click
        Dim strMsg As String = ""
        Try

            Call FK01_WriteOpeLog("起動", "会社データ削除")

            Dim delKaisyaData As New frmDelKaisyaData
            delKaisyaData.ShowDialog()
            delKaisyaData.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


#End Region


#Region " メニューメソッド 「ヘルプ」 "

    ''' <summary>
    ''' Opens the dialog modally and disposes it once it closes.
    ''' </summary>
    Private Sub menuItemDelDenData_Click(sender As Object, e As EventArgs) Handles menuItemDelDenData.Click
        Dim strMsg As String = ""
        Try

            Dim delDenData As New frmDelDenData
            delDenData.ShowDialog()
            delDenData.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    Private Sub ToolStripMenuItem_GyomuManual_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem_GyomuManual.Click
        Dim strMsg As String = ""
        Try
            ' The manual path is relative to the executable's working folder, one level up in
            ' Manual.
            COM08_OpenFile("..\Manual\G_mokuji(syokuhin).htm")
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    Private Sub ToolStripMenuItem_SousaManual_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem_SousaManual.Click
        Dim strMsg As String = ""
        Try
            COM08_OpenFile("..\Manual\S_mokuji(syokuhin).htm")
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    Private Sub ToolStripMenuItem_LornefenSupport_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem_LornefenSupport.Click
        Dim strMsg As String = ""
        Try
            ' Process.Start resolves this relative path against the current directory. A missing
            ' file throws, and the error is shown by Finally.
            Process.Start("..\Manual\lornefen_Suport.exe")
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub ToolStripMenuItem_FAQ_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem_FAQ.Click
        Dim strMsg As String = ""
        Try
            ' The FAQ version number and user ID are read into globals first, because the URL is
            ' built from both.
            FK01_GetUnyoInfoOne("", "", "FAQ_VerNo", gstrFAQ_VerNo, strMsg, "", "", "")
            FK01_GetUnyoInfoOne("", "", "FAQ_UserId", gstrFAQ_UserId, strMsg, "", "", "")

            ' The URL is stored in the global gstrFAQ_Url before it is opened.
            gstrFAQ_Url = GetFAQ_Url(gstrFAQ_VerNo, gstrFAQ_UserId)

            COM08_OpenFile(gstrFAQ_Url)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Stack As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     Stack.GetMethod.ReflectedType.ToString & vbCrLf &
                     Stack.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#End Region


    ''' <summary>
    ''' Runs when the parent menu is clicked, so the three items' enabled state is set each time
    ''' before the user can pick one.
    ''' </summary>
    Private Sub 処理会社CToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 処理会社CToolStripMenuItem.Click
        '処理会社Cは、入力ユーザーが「9999」の場合だけ操作（実行、表示）可能。
        If gstrInpMan = "9999" Then
            menuItemInsKaisya.Enabled = True
            menuItemDelKaisya.Enabled = True
            menuItemDelDenData.Enabled = True
        Else
            menuItemInsKaisya.Enabled = False
            menuItemDelKaisya.Enabled = False
            menuItemDelDenData.Enabled = False
        End If
    End Sub


End Class
