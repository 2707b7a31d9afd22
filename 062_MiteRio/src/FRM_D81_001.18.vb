' Handles the form's follow-up after a background update task, starts an external program and
' waits in the background for it to appear, and builds the title menu and its saved settings.
' SubAfterKousinBtn reads m_BgKousin to choose the next mode and focus target, then restores the
' form and shows errors gathered from m_BgKousin and m_BgKick_WithWait. KickMstExe_NoWait disables
' the form, registers and starts the program, then hands off to bgwKick_NoWait, whose DoWork polls
' ReadPgHandle and whose RunWorkerCompleted re-enables the form. Title-menu clicks reach
' TitleMenuItem_Click, which writes display, function and font settings through
' FK01_WriteUnyoInfo, and ReadUnyo_Settei reads them back.
Imports FarPoint.Win.Spread
Imports GrapeCity.Framework.InputMan

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001


    ''' <summary>
    ''' Runs once an update task in m_BgKousin has finished. The Try block only chooses the next
    ''' mode and sets FocusCtl. The Finally block always brings the form back, applies focus, shows
    ''' errors and may auto-open the next slip or close the form, so every early Exit Try still
    ''' reaches it.
    ''' </summary>
    Private Sub SubAfterKousinBtn()
        Dim strErrMsg As String = ""

        Try
            ' A DataInsert_DoujiSousai task changes no mode, but it still gets the form restore
            ' and error reporting in Finally.
            If m_BgKousin.TaskType = bgKousinType.DataInsert_DoujiSousai Then Exit Try

            ' Only OK and Warikomi results change mode. Any other result goes straight to Finally.
            Select Case m_BgKousin.Result
                Case bgKousinResult.OK, bgKousinResult.Warikomi
                Case Else
                    Exit Try
            End Select

            ' The user is offered deletion of the copy source only after a successful insert made
            ' in copy-add mode. The AndAlso chain means the question is never asked in any other
            ' case.
            If (m_BgKousin.TaskType = bgKousinType.DataInsert _
                AndAlso m_bCopyAddExMode = True _
                AndAlso m_BgKousin.Result = bgKousinResult.OK) _
            AndAlso MessageBox.Show("複写元の伝票を削除しますか？" + vbCrLf + vbCrLf + "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" + vbCrLf + "　しますので、そこで[更新]ボタンを押せば削除されます。）", Me.C_GAMEN_NAME, _
                   MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                ' Reopens the source slip by its old DATA_NO in Delete_2 mode. The user still has
                ' to press the update button to delete it.
                SubModeQuickEdit_2(MDL_Main.g_CopySetting.Old_DATA_NO, MyMode.Delete_2)

            Else
                Select Case m_BgKousin.TaskType
                Case bgKousinType.DataInsert
                    SubChangeMode(MyMode.Add_1)
                    ' If the result is Warikomi, the form still goes back to Add_1, but the
                    ' default date and DATA_NO are left as they were.
                    If m_BgKousin.Result = bgKousinResult.OK Then
                        m_KjnDate.DefaultDenYmd = m_ShaNew.DEN_YMD
                        m_Target.DATA_NO = 0
                    End If

                    ' When the numbering method is not Nyuryoku, the next number is filled in for
                    ' the user. For example, a saved DEN_NO of 1005 puts "1006" in txtDenNo.
                    ' Setting Modified to False makes the prefilled value count as unedited. When
                    ' the method is Nyuryoku, the user types the number, so focus goes to
                    ' txtDenNo.
                    If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                        If m_BgKousin.Result = bgKousinResult.OK Then
                            Me.txtDenNo.Text = CStr(m_ShaNew.DEN_NO + 1)
                            Me.txtDenNo.Modified = False
                        End If
                        m_BgKousin.FocusCtl = Me.txtSirskCd
                    Else
                        m_BgKousin.FocusCtl = Me.txtDenNo
                    End If

                Case bgKousinType.DataUpdate
                    SubChangeMode(MyMode.Edit_1)
                    m_BgKousin.FocusCtl = Me.txtDenNo

                Case bgKousinType.DataDelete
                    SubChangeMode(MyMode.Delete_1)
                    m_BgKousin.FocusCtl = Me.txtDenNo

                Case Else
                    Exit Try
            End Select
            End If
        Catch ex As Exception
            ' Records the exception message together with the declaring type and method name. It
            ' is shown later in Finally, combined with any background error.
            strErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Restores the window before focus is set, because focus calls on a disabled or hidden
            ' form would have no effect.
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            Me.Show()
            Me.Enabled = True

            ' Focus errors are swallowed here so that the error messages and auto actions below
            ' still run.
            Try
                ' FocusRow other than -1 means the task asked for a cell in spd1. That takes
                ' priority over FocusCtl. The editor is closed first, then reopened on the
                ' requested row and column.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    Me.spd1.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)

                ElseIf Not m_BgKousin.FocusCtl Is Nothing Then
                    If m_BgKousin.FocusCtl.Enabled = True Then
                        m_BgKousin.FocusCtl.Focus()
                    End If
                End If
                ' Clears FocusCtl so that a later task does not inherit this focus target.
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            If m_BgKousin.ErrMsg <> "" Then
                MessageBox.Show(m_BgKousin.ErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Any error text from m_BgKick_WithWait comes first and is separated from the local
            ' exception text by a blank line. Either one alone is shown unchanged.
            If strErrMsg = "" Then
                strErrMsg = m_BgKick_WithWait.ErrMsg
            Else
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_WithWait.ErrMsg + vbCrLf + vbCrLf + strErrMsg
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' After a successful update or delete, the form is back in Edit_1 or Delete_1. Sending
            ' a synthetic F4 to txtDenNo's KeyDown handler then starts the next slip lookup
            ' automatically.
            If m_bAutoDenpyoBox = True Then
                If m_BgKousin.Result = bgKousinResult.OK Then
                    If m_Mode = MyMode.Edit_1 _
                        OrElse m_Mode = MyMode.Delete_1 Then
                        txtDenNo_KeyDown(Me.txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
                End If
            End If

            ' Closing happens last, so every message above has been seen before the form goes
            ' away.
            If m_bAutoUnload = True Then
                Me.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Starts the executable PI_MstExeName for code PI_Cd without waiting for it to exit. If the
    ''' worker starts, the form stays disabled until bgwKick_NoWait_RunWorkerCompleted. On every
    ''' other path, the Finally block re-enables it here.
    ''' </summary>
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, ByVal PI_MstPgId As String, ByVal PI_MstExeName As String, ByVal PI_Cd As String)
        Dim strErrMsg As String = ""
        Dim rc As Integer
        Dim strExePath As String = ""
        Dim strArg As String = ""
        Dim strEntryPgId As String = ""
        Dim strEntryPgName As String = ""
        Dim bIsEntry As Boolean = False
        Dim bIsStart As Boolean = False
        Dim bIsBgwStart As Boolean = False

        Try
            With Me.m_BgKick_NoWait
                ' TaskType is set to Mst_NoWait before anything else, because RunWorkerCompleted
                ' re-enables the form only for that task type.
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            Me.Enabled = False

            ' A blank or whitespace-only code ends the call quietly. The form is re-enabled and no
            ' message is shown.
            If PI_Cd.Trim = "" Then Exit Try

            Com05.Com05_PathBuild(FK01.gstrExeDirNm, PI_MstExeName, strExePath)
            ' The command line is company code, input person, terminal, terminal name, the literal
            ' "0" and the trimmed code, joined by single spaces. For example, PI_Cd "  123 "
            ' becomes "... 0 123".
            strArg = FK01.gstrKaiCd + " " + FK01.gstrInpMan + " " + FK01.gstrTanmatu + " " + FK01.gstrTanmatuName + " " + CType(0, String) + " " + PI_Cd.Trim

            If Me.CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strErrMsg) <> 0 Then
                Exit Try
            End If

            If FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg) < 0 Then
                Exit Try
            End If

            ' Registers the program ID before starting the process. A positive rc means the ID is
            ' already registered by another terminal, and the message names the program already
            ' running. A negative rc keeps the message set by FK01_FncEntry_PGID.
            rc = FK01.FK01_FncEntry_PGID(PI_MstPgId, strEntryPgId, strEntryPgName, strErrMsg, False)
            If rc <> 0 Then
                If rc > 0 Then
                    strErrMsg = "他の端末で 『" + strEntryPgName + "』 が起動されているため、" + vbCrLf _
                              + "この端末で 『" + PI_MstPgName + "』 を起動することはできません。"
                End If
                Exit Try
            End If
            ' bIsEntry and bIsStart tell Finally whether a registration exists that has no running
            ' process behind it.
            bIsEntry = True

            ' Process.Start can return Nothing without throwing. That case is reported as a start
            ' failure so that the registration gets cleared.
            Dim Process As Process = System.Diagnostics.Process.Start(strExePath, strArg)
            If Process Is Nothing Then
                strErrMsg = "『" + PI_MstPgName + "』の起動に失敗しました。"
                Exit Try
            End If
            bIsStart = True

            ' Once the worker is running, it owns the rest of the flow, and Finally skips all of
            ' its cleanup.
            Me.bgwKick_NoWait.RunWorkerAsync()
            bIsBgwStart = True


        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If bIsBgwStart = False Then
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                Me.Enabled = True

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' Undoes the program-ID registration only when it succeeded but the process did
                ' not start. A failed clear gets its own message box.
                If bIsEntry = True AndAlso bIsStart = False Then
                    rc = FK01.FK01_FncClear_PGID(PI_MstPgId, strErrMsg)
                    If rc <> 0 Then
                        MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Polls every 100 ms until ReadPgHandle returns 0. A return of 15 is retried up to 500 times,
    ''' about 50 seconds of sleep in total. On the 501st such return the loop ends, and that also
    ''' reaches e.Result = 0. Any other code leaves e.Result at -255, with the text ReadPgHandle
    ''' wrote into ErrMsg.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork
        Dim intRetryCnt As Integer

        Try
            e.Result = -255
            ' ErrMsg is reset before polling, so RunWorkerCompleted sees only errors from this
            ' run.
            m_BgKick_NoWait.ErrMsg = ""
            intRetryCnt = 0

            Do
                Sleep(100)

                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                    Case 0
                        Exit Do

                    Case 15
                        intRetryCnt = intRetryCnt + 1
                        If intRetryCnt <= 500 Then
                            Continue Do
                        End If
                        Exit Do

                    Case Else
                        Exit Try
                End Select
            Loop

            e.Result = 0

        Catch ex As Exception
            ' The exception is caught here and stored in ErrMsg, so the completed handler sees
            ' e.Result still at -255 and shows this text.
            m_BgKick_NoWait.ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally

        End Try
    End Sub


    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged
    End Sub


    ''' <summary>
    ''' Runs on the UI thread when DoWork ends. A non-zero result shows the worker's message, or a
    ''' generic background-error message if ErrMsg is empty.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted
        Dim strErrMsg As String = ""

        Try
            If CType(e.Result, Integer) <> 0 Then
                If m_BgKick_NoWait.ErrMsg <> "" Then
                    strErrMsg = m_BgKick_NoWait.ErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If
                Exit Try
            End If

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' Re-enables the form that KickMstExe_NoWait disabled. The check on TaskType limits
            ' this to tasks started as Mst_NoWait.
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Returns 0 when the query on C14_ACTIVE_PG runs with status OK. It returns 15 when
    ''' ExecuteAdapter reports Inv, which DoWork treats as retryable. It returns -255, with
    ''' PO_ErrMsg set, for a blank ID, any other query error or an exception. The rows in ds are not
    ''' examined.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim rc As Integer = -255
        Dim cErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed before the check, so a whitespace-only ID counts as missing.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL + "SELECT HWND "
            strSQL = strSQL + "FROM C14_ACTIVE_PG "
            strSQL = strSQL + "WHERE "
            strSQL = strSQL + " HWND <> 0 AND "
            ' Single quotes in each value are doubled before it is placed inside the literal. For
            ' example, O'K becomes 'O''K'.
            strSQL = strSQL + " PG_ID = '" + Replace(PI_PgId, "'", "''") + "' AND "
            strSQL = strSQL + " TANID = '" + Replace(FK01.gstrTanmatu, "'", "''") + "' AND "
            strSQL = strSQL + " KAISYA_CD = '" + Replace(FK01.gstrKaiCd, "'", "''") + "' "

            ds = New DataSet
            cErr = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If cErr <> Com01Def.Com01Err.OK Then
                If cErr = Com01Def.Com01Err.Inv Then
                    rc = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            rc = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' The dataset is disposed in an inner Try, so a failed Dispose cannot replace the
            ' return code.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return rc
    End Function


    ''' <summary>
    ''' Starts from the common title menu and adds previous-slip, next-slip and an "other" menu
    ''' holding four items. It then wires TitleMenuItem_Click to every top-level item and its direct
    ''' drop-down items, including the common ones. Handlers are added, not replaced, so running
    ''' this more than once makes each click fire the handler repeatedly.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim strErrMsg As String = ""

        Try
            FK01.FK01_SetTitleMenu(Me.titleMenu)

            Dim tsiShain As New ToolStripMenuItem()
            tsiShain.Text = "前伝票(&J)"
            Me.titleMenu.Items.Add(tsiShain)

            Dim tsiKouza As New ToolStripMenuItem()
            tsiKouza.Text = "後伝票(&K)"
            Me.titleMenu.Items.Add(tsiKouza)

            Dim tsiTokuisaki As New ToolStripMenuItem()
            tsiTokuisaki.Text = "その他(&O)"
            Me.titleMenu.Items.Add(tsiTokuisaki)

            Dim tsiSaimuInfo As New ToolStripMenuItem()
            tsiSaimuInfo.Text = "仕入先債務情報を表示(&U)"
            tsiTokuisaki.DropDownItems.Add(tsiSaimuInfo)

            Dim tsiSetting As New ToolStripMenuItem()
            tsiSetting.Text = "伝票設定(&D)"
            tsiTokuisaki.DropDownItems.Add(tsiSetting)

            Dim tsiFontUp As New ToolStripMenuItem()
            tsiFontUp.Text = "フォントサイズ大(&B)"
            tsiTokuisaki.DropDownItems.Add(tsiFontUp)

            Dim tsiFontDown As New ToolStripMenuItem()
            tsiFontDown.Text = "フォントサイズ小(&S)"
            tsiTokuisaki.DropDownItems.Add(tsiFontDown)


            ' Only one level of drop-down items is wired. Deeper sub-items get no handler.
            For intIdx As Integer = 0 To Me.titleMenu.Items.Count - 1
                If TypeOf (Me.titleMenu.Items(intIdx)) Is ToolStripMenuItem Then
                    Dim baseMenuItem As ToolStripMenuItem = CType(Me.titleMenu.Items(intIdx), ToolStripMenuItem)
                    AddHandler baseMenuItem.Click, AddressOf TitleMenuItem_Click

                    Dim tagMenuItem As ToolStripMenuItem = CType(Me.titleMenu.Items(intIdx), ToolStripMenuItem)
                    With tagMenuItem
                        For intIdx2 As Integer = 0 To .DropDownItems.Count - 1
                            AddHandler .DropDownItems(intIdx2).Click, AddressOf TitleMenuItem_Click
                        Next
                    End With
                End If
            Next

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' An item with a Tag opens the program the Tag names. Any other item is matched by its exact
    ''' Text, including the "&amp;" accelerator, so the strings here must match those in
    ''' SetMyTitleMenu. An item with neither, such as the "other" parent, does nothing.
    ''' </summary>
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim strErrMsg As String = ""

        Try
            Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If Not menuItem.Tag Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CStr(menuItem.Tag))
                ' The one-second sleep keeps the wait cursor visible while the other program is
                ' opening.
                Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default

            Else
                Select Case menuItem.Text
                    Case "仕入先債務情報を表示(&U)"
                        Me.Cursor = Cursors.WaitCursor
                        GetSaimuInfo()

                        Threading.Thread.Sleep(1000)
                        Me.Cursor = Cursors.Default

                    Case "伝票設定(&D)"
                        ' The editor is closed and the active cell parked on the first field of
                        ' the current row before the modal dialog opens, so no cell edit is
                        ' pending while settings change.
                        Me.HideEditor(True)
                        Me.spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)
                        Dim frmSetting As New FRM_D81_011

                        ' Settings are saved only when the dialog returns OK. The header is shrunk
                        ' in between, and only while the header is visible in one of the _2 modes.
                        If frmSetting.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ChangeFromSettei_Hyoji()

                            If Me.grpHd.Visible = True Then
                                If m_Mode = MyMode.Add_2 _
                                    OrElse m_Mode = MyMode.Delete_2 _
                                    OrElse m_Mode = MyMode.Edit_2 Then

                                    ShrinkHeaderPanel(strErrMsg)
                                End If
                            End If

                            ChangeFromSettei_Kinou()
                        End If

                    Case "フォントサイズ大(&B)"
                        ' Steps the font size by one point. Going down from 1 asks for size 0,
                        ' which the Font constructor rejects. That error is caught and shown by
                        ' ChangeFromSettei_FontSize.
                        ChangeFromSettei_FontSize(Me.Font.Size + 1)

                    Case "フォントサイズ小(&S)"
                        ChangeFromSettei_FontSize(Me.Font.Size - 1)

                    Case "前伝票(&J)"
                        MoveDenpyo(0)

                    Case "後伝票(&K)"
                        MoveDenpyo(1)

                End Select
            End If

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Saves every display setting as "1" or "0" under "D81". The key is per user when
    ''' gunyHYOJI_SETTEI_TANTO is Ari, and the shared user "9999" otherwise. ReadUnyo_Settei chooses
    ''' the user in the same way, so the two methods must stay in step.
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()
        Dim strErrMsg As String = ""

        Try
            With g_Settei
                For intIdx As Integer = 0 To .Hyoji_ItemName.Count - 1
                    ' Hyoji_ItemValue is read by the same index as Hyoji_ItemName, so both lists
                    ' must line up entry for entry.
                    Dim blnOk As Boolean = .Hyoji_ItemValue(intIdx)
                    Dim strNm As String = .Hyoji_ItemName(intIdx)

                    If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                        FK01.FK01_WriteUnyoInfo("D81", gstrInpMan, strNm, If(blnOk = True, "1", "0"), "", True, True, "", "", "", "")
                    Else
                        FK01.FK01_WriteUnyoInfo("D81", "9999", strNm, If(blnOk = True, "1", "0"), "", True, True, "", "", "", "")
                    End If
                Next
            End With

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Saves each function setting as "1" or "0" under the current user, whatever the value of
    ''' gunyHYOJI_SETTEI_TANTO.
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()
        Dim strErrMsg As String = ""

        Try
            With g_Settei
                For intIdx As Integer = 0 To .Kinou_ItemName.Count - 1
                    Dim blnOk As Boolean = .Kinou_ItemValue(intIdx)
                    Dim strNm As String = .Kinou_ItemName(intIdx)

                    FK01.FK01_WriteUnyoInfo("D81", gstrInpMan, strNm, If(blnOk = True, "1", "0"), "", True, True, "", "", "", "")
                Next
            End With

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the form font from the current family name and the requested size, then saves the
    ''' size under "FormFontSize". The editor is closed first, so no open cell editor is left in the
    ''' old font.
    ''' </summary>
    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)
        Dim strErrMsg As String = ""

        Try
            HideEditor(True)
            Me.spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

            Dim baseFont As Font = Me.Font
            Dim newFont As New Font(baseFont.Name, PI_fontSize)

            Me.Font = newFont

            ' The size is stored as text, and ReadUnyo_Settei converts it back with CType to
            ' Single.
            FK01.FK01_WriteUnyoInfo("D81", gstrInpMan, "FormFontSize", CType(Me.Font.Size, String), "", True, True, "", "", "", "")

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Loads saved settings into g_Settei. Display values come from the same user key that
    ''' ChangeFromSettei_Hyoji writes. Function values and the font size come from the current user.
    ''' Keys with no matching name are ignored. Items with no saved key keep their current values.
    ''' </summary>
    Private Sub ReadUnyo_Settei()
        Dim strErrMsg As String = ""
        Dim ary = New List(Of FK01.gtypUnyoInfo)
        Dim intIdx As Integer

        Try
            With g_Settei

                If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                    ' 運用情報読込
                    FK01.FK01_GetUnyoInfo("D81", gstrInpMan, "", ary, strErrMsg, "")

                Else
                    ' 運用情報読込
                    FK01.FK01_GetUnyoInfo("D81", "9999", "", ary, strErrMsg, "")

                End If

                For intIdx = 0 To ary.Count - 1
                    Dim strKey = ary(intIdx).UNYO_KEY
                    ' Only the text "1" counts as True. Any other stored value reads as False.
                    Dim blnOk = (ary(intIdx).UNYO_VAL = "1")

                    For intSeq As Integer = 0 To .Hyoji_ItemName.Count - 1
                        If strKey = .Hyoji_ItemName(intSeq) Then
                            .Hyoji_ItemValue(intSeq) = blnOk
                            Exit For
                        End If
                    Next
                Next

                ' 運用情報読込
                FK01.FK01_GetUnyoInfo("D81", gstrInpMan, "", ary, strErrMsg, "")

                For intIdx = 0 To ary.Count - 1
                    Dim strKey = ary(intIdx).UNYO_KEY
                    Dim blnOk = (ary(intIdx).UNYO_VAL = "1")

                    If strKey = "FormFontSize" Then
                        ' A stored size that is not numeric makes CType throw. The Catch then
                        ' shows the error, and the remaining entries are not read.
                        .FromFontSize = CType(ary(intIdx).UNYO_VAL, Single)
                    Else

                        For intSeq As Integer = 0 To .Kinou_ItemName.Count - 1
                            If strKey = .Kinou_ItemName(intSeq) Then
                                .Kinou_ItemValue(intSeq) = blnOk
                                Exit For
                            End If
                        Next
                    End If
                Next

            End With

        Catch ex As Exception
            strErrMsg = ex.Message + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
