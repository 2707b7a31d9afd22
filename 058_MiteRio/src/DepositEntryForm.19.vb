' Launches a master program without blocking the form, builds and handles this form's title menu,
' saves and loads its display, function and font settings, and shows a customer's receivable
' figures. KickMstExe_NoWait locks the form, registers the child program in C14_ACTIVE_PG and
' starts it, then hands off to the bgwKick_NoWait worker. The worker polls ReadPgHandle until the
' child's window row appears, and RunWorkerCompleted unlocks the form; m_BgKick_NoWait carries the
' target PG-ID, task type and error text between these three. SetMyTitleMenu wires every menu item
' to TitleMenuItem_Click, which dispatches on the item's text to the settings dialog, font
' resizing, document navigation or GetSaikenInfo. Settings are written under "D71" with
' FK01_WriteUnyoInfo and read back into MDL_Main.g_Settei by ReadUnyo_Settei.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

#Region "定数"
#End Region

#Region "クラス変数"

    '得意先に変更があったものを対象にした、バックグラウンドチェックのスレッド情報を表す
#End Region

#Region "コントロール"
#End Region


#Region "マスタ登録・残高一覧表起動処理（再実行可能）"
    ''' <summary>
    ''' Starts the given master program with PI_Cd as its last argument and returns at once. On
    ''' every early exit the Finally block unlocks the form and reports strMsg; once the worker is
    ''' running, that job passes to bgwKick_NoWait_RunWorkerCompleted.
    ''' </summary>
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String, ByVal PI_MstPgId As String, ByVal PI_MstExeName As String, ByVal PI_Cd As String)
        Dim strMsg As String = ""       'エラーメッセージ
        Dim strPath As String = ""      '起動する子画面の実行パス（完全パス）
        Dim strParam As String = ""     '子画面に渡すコマンドラインパラメータ
        Dim strTgtPgId As String        '子画面のPG-ID
        Dim strTgtTanId As String = ""  'エントリー時に返される情報
        Dim strTgtExeName As String = "" '既に起動されている子画面の名称
        Dim strWgTitle As String        '子画面のウィンドウに表示されるタイトル文字列
        Dim intKickCd As Integer        '子画面起動時ステータス
        Dim bolEntry As Boolean         '子画面のPG-IDがC14_ACTIVE_PG上登録されたのか？フラグ
        Dim bolStart As Boolean         '子画面の起動に成功したのか？フラグ
        Dim bolBgwRun As Boolean        'バックグラウンドチェック開始フラグ

        'ローカル変数の初期化
        bolEntry = False
        bolStart = False
        bolBgwRun = False

        Try
            'バックグラウンドチェックスレッドのスレッド情報をクリア
            With m_BgKick_NoWait
                ' The worker info is reset before any check can exit, because DoWork reads
                ' TargetPgId and RunWorkerCompleted reads TaskType.
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            '画面をロック
            Me.Enabled = False

            ' An empty code exits with no message, and the Finally block re-enables the form at
            ' once.
            If PI_Cd.Trim = "" Then GoTo ProcEnd

            '子画面の起動パスを作成
            Call Com05.Com05_PathBuild(gstrExeDirNm, PI_MstExeName, strPath)

            '子画面へ渡すパラメータを編集
            strParam = ""
            ' The child gets six space-separated arguments in this order: company code, input
            ' person, terminal, terminal name, a literal 0 and the trimmed code.
            strParam += gstrKaiCd & " "
            strParam += gstrInpMan & " "
            strParam += gstrTanmatu & " "
            strParam += gstrTanmatuName & " "
            strParam += CStr(0) & " "
            strParam += PI_Cd.Trim

            '子画面のＰＧＩＤ設定
            strTgtPgId = PI_MstPgId

            '子画面の起動ウィンドウタイトル設定
            strWgTitle = PI_MstPgName

            '子画面が既に起動していないか？(チェックせず起動させることも可能かもしれないが、
            'その場合、子画面のメイン処理時、多重起動チェックをかけてる場合、強制終了させられてしまう)
            intKickCd = CheckHyojiPG(strTgtPgId, strWgTitle, "", strMsg)
            ' Any nonzero result stops the launch; the text shown is whatever CheckHyojiPG put in
            ' strMsg.
            If intKickCd <> 0 Then GoTo ProcEnd


            '画面を最前面に表示
            intKickCd = FK01_FncToTopGamen(Me.Handle, strMsg)
            If intKickCd < 0 Then GoTo ProcEnd

            '子画面のPG-IDをC14_ACTIVE_PG上にエントリー
            intKickCd = FK01_FncEntry_PGID(strTgtPgId, strTgtTanId, strTgtExeName, strMsg, False)
            ' A positive code means another terminal holds the entry, so strMsg is replaced with a
            ' message naming the program running there; a negative code keeps the message the call
            ' returned.
            If intKickCd <> 0 Then
                If intKickCd > 0 Then
                    strMsg = "他の端末で 『" & strTgtExeName _
                                  & "』 が起動されているため、" & vbNewLine _
                                  & "この端末で 『" & strWgTitle _
                                  & "』 を起動することはできません。"
                End If
                GoTo ProcEnd
            End If
            ' From here on, a failure must remove this entry again; the Finally block checks this
            ' flag to do that.
            bolEntry = True

            '子画面の起動
            If Process.Start(strPath, strParam) Is Nothing Then
                ' Process.Start can return Nothing without throwing when it starts no new process,
                ' so this is treated as a failure too.
                strMsg = "『" & strWgTitle & "』の起動に失敗しました。"
                GoTo ProcEnd
            End If
            bolStart = True

            'バックグラウンドチェック開始
            bgwKick_NoWait.RunWorkerAsync()
            ' Set only after RunWorkerAsync returns, so an exception in that call still unlocks
            ' the form in Finally.
            bolBgwRun = True

' Every GoTo ProcEnd lands here and falls through to Finally with strMsg as it stands.
ProcEnd:
            '---------------------------------------------------------------------------
            'エラーメッセージ処理
            '---------------------------------------------------------------------------
        Catch ex As Exception
            ' Frame 0 is this method itself, so the message shows the exception text followed by
            ' the declaring type and method name.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strMsg = ex.Message & vbNewLine & vbNewLine _
                                    & .GetMethod.ReflectedType.ToString & vbNewLine _
                                    & .GetMethod.Name
            End With
            '---------------------------------------------------------------------------
            'エラー処理
            '---------------------------------------------------------------------------
        Finally
            'バックグラウンドチェックが開始された場合を除く
            If Not bolBgwRun Then
                '画面をアンロック
                Call FK01_FncToTopGamen(Me.Handle, "")
                Me.Enabled = True

                If strMsg <> "" Then
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                '子画面が起動された後は、エントリー削除を行わない(子画面側で行う)
                If bolStart = False Then
                    If bolEntry = True Then
                        ' This runs only when the entry was made but the child never started.
                        ' Clearing overwrites strMsg, so its own error is shown as a second dialog
                        ' after the first.
                        intKickCd = FK01_FncClear_PGID(PI_MstPgId, strMsg)
                        If intKickCd <> 0 Then
                            MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Waits until the started master program has registered its window in C14_ACTIVE_PG
    ''' (polled every 100 ms, at most 501 times). The result is 0 then, or after the last poll;
    ''' -255 with m_BgKick_NoWait.ErrMsg set when the table can't be read.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork
        Dim intRetryCnt As Integer = 0

        ' Result starts at -255, so Exit Sub and the Catch both report failure; only leaving the
        ' loop sets 0.
        e.Result = -255
        m_BgKick_NoWait.ErrMsg = ""
        Try
            Do
                ' The sleep comes before the first read, which gives the child time to register
                ' its window.
                Sleep(100)
                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)
                    Case 0
                        Exit Do
                    Case 15
                        intRetryCnt += 1
                        ' 501 results of 15 add up to about 50 seconds of sleeping, plus query
                        ' time, before the wait ends.
                        If intRetryCnt > 500 Then Exit Do
                    Case Else
                        ' Any other code, including -255, ends the wait as a failure, with ErrMsg
                        ' already filled in by ReadPgHandle.
                        Exit Sub
                End Select
            Loop
            e.Result = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                m_BgKick_NoWait.ErrMsg = ex.Message & vbNewLine & vbNewLine _
                                    & .GetMethod.ReflectedType.ToString & vbNewLine _
                                    & .GetMethod.Name
            End With
        End Try
    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged
    End Sub

    ''' <summary>
    ''' Unlocks the form that KickMstExe_NoWait locked, and shows what went wrong in the wait.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted
        Dim strMsg As String = ""

        ' OrElse means e.Result is never read when e.Error is set; reading Result in that case
        ' would throw.
        If e.Error IsNot Nothing OrElse CInt(e.Result) <> 0 Then
            strMsg = m_BgKick_NoWait.ErrMsg
            If strMsg = "" Then strMsg = "バックグラウンド処理でエラーが発生しました。"
        End If
        ' Only the Mst_NoWait task, the one KickMstExe_NoWait sets, re-enables the form; any other
        ' task type leaves it as it is.
        If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
            '画面をアンロック
            Me.Enabled = True
        End If
        If strMsg <> "" Then
            MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
#End Region

#Region "起動PGテーブル読込"
    ''' <summary>
    ''' Returns 0 when the query succeeds, 15 when ExecuteAdapter reports Com01Err.Inv, and -255
    ''' with PO_ErrMsg set in any other case. The wait loop keeps polling only on 15.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim cmdSQL As String
        Dim dtlist As DataSet = Nothing
        Dim r As Com01Def.Com01Err

        ' -255 stays the result for an empty ID, a failed read or an exception.
        ReadPgHandle = -255
        Try
            PO_ErrMsg = ""
            '初期処理
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If
            'SQL文編集
            cmdSQL = ""
            cmdSQL += "SELECT HWND "
            cmdSQL += "FROM C14_ACTIVE_PG "
            cmdSQL += "WHERE "
            ' Rows with HWND 0 are left out, so a PG-ID entry counts only once a window handle is
            ' stored for it.
            cmdSQL += " HWND <> 0 AND "
            ' Single quotes are doubled so each value stays inside its SQL string literal.
            cmdSQL += " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            ' The query is limited to this terminal and company, so the same program running on
            ' another terminal does not end the wait.
            cmdSQL += " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            cmdSQL += " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            dtlist = New DataSet
            'データリーダー
            r = FK01.gcnnMain.ExecuteAdapter(cmdSQL, dtlist, "")

            If r <> 0 Then
                If r = Com01Def.Com01Err.Inv Then
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ReadPgHandle = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                                    & .GetMethod.ReflectedType.ToString & vbNewLine _
                                    & .GetMethod.Name
            End With
        Finally
            Try
                If Not dtlist Is Nothing Then
                    ' The DataSet is used only for the query's status and is released on every
                    ' path.
                    dtlist.Dispose()
                    dtlist = Nothing
                End If
            Catch ex As Exception
                '無視する
            End Try
        End Try
    End Function
#End Region

#Region "マイタイトルメニュー作成"
    Private Sub SetMyTitleMenu()
        Dim strMessage As String = ""
        Try
            ' The shared menu is built first, so the handler loop below also reaches the items it
            ' adds.
            FK01_SetTitleMenu(titleMenu)

            Dim MI1 As ToolStripMenuItem = New ToolStripMenuItem
            MI1.Text = "前伝票(&J)"
            Me.titleMenu.Items.Add(MI1)

            Dim MI2 As ToolStripMenuItem = New ToolStripMenuItem
            MI2.Text = "後伝票(&K)"
            Me.titleMenu.Items.Add(MI2)

            Dim MI3 As ToolStripMenuItem = New ToolStripMenuItem
            MI3.Text = "その他(&O)"
            Me.titleMenu.Items.Add(MI3)

            ' This item goes under MI3 ("その他"), not under MI2.
            Dim MI2_1 As ToolStripMenuItem = New ToolStripMenuItem
            MI2_1.Text = "得意先債権情報を表示(&U)"
            MI3.DropDownItems.Add(MI2_1)

            Dim MI3_1 As ToolStripMenuItem = New ToolStripMenuItem
            MI3_1.Text = "伝票設定(&D)"
            MI3.DropDownItems.Add(MI3_1)

            Dim MI5_1 As ToolStripMenuItem = New ToolStripMenuItem
            MI5_1.Text = "フォントサイズ大(&B)"
            MI3.DropDownItems.Add(MI5_1)

            Dim MI5_2 As ToolStripMenuItem = New ToolStripMenuItem
            MI5_2.Text = "フォントサイズ小(&S)"
            MI3.DropDownItems.Add(MI5_2)

            'タイトルメニュー項目にクリックイベントを設定
            Dim miCnt As Integer
            Dim itemCnt As Integer
            ' The handler is attached to each top-level menu item and its direct drop-down items
            ' only; deeper levels get none. Calling this method again adds the items again and
            ' attaches the handler a second time.
            For miCnt = 0 To Me.titleMenu.Items.Count - 1
                If TypeOf Me.titleMenu.Items(miCnt) Is ToolStripMenuItem Then
                    AddHandler CType(Me.titleMenu.Items(miCnt), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim menuItem As ToolStripMenuItem = CType(Me.titleMenu.Items(miCnt), ToolStripMenuItem)
                    For itemCnt = 0 To menuItem.DropDownItems.Count - 1
                        AddHandler menuItem.DropDownItems(itemCnt).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strMessage = ex.Message & vbNewLine & vbNewLine _
                                        & .GetMethod.ReflectedType.ToString & vbNewLine _
                                        & .GetMethod.Name
            End With
        Finally
            If Not strMessage = "" Then
                MessageBox.Show(strMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strMessage As String = ""
        Try
            '押されたメニューアイテムを取得
            Dim clickMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            'タグが設定されているアイテムについては画面遷移
            If Not clickMenuItem.Tag Is Nothing Then
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CStr(clickMenuItem.Tag))
                ' Sleeping on the UI thread keeps the wait cursor up for a second while the
                ' started program appears.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default

            Else
                ' Items are matched by their exact text, mnemonic included, so these strings must
                ' stay identical to those set in SetMyTitleMenu.
                Select Case clickMenuItem.Text
                    Case "得意先債権情報を表示(&U)"
                        Me.Cursor = Cursors.WaitCursor
                        Call GetSaikenInfo(True)
                        System.Threading.Thread.Sleep(1000)
                        Me.Cursor = Cursors.Default

                    Case "伝票設定(&D)"
                        'Spreadの編集中セルをキャンセル
                        Call HideEditor(True)
                        DetailSheet.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

                        Dim frmSettei As FRM_D71_011 = New FRM_D71_011()
                        If frmSettei.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                            ' The steps run in order after OK: save the display settings, shrink
                            ' the header in the multi modes, then save the function settings.
                            Call ChangeFromSettei_Hyoji()

                            'ヘッダーパネルの縮小
                            If Me.HeaderGroup.Visible = True Then
                                If m_Mode = MyMode.AddMulti OrElse m_Mode = MyMode.DeleteMulti OrElse m_Mode = MyMode.EditMulti Then
                                    Call ShrinkHeaderPanel(strMessage)
                                End If
                            End If
                            '各種機能の読込
                            Call ChangeFromSettei_Kinou()
                        End If

                    Case "フォントサイズ大(&B)"
                        ' With an 11pt font this asks for 12pt. The top-level "その他" item also
                        ' reaches this handler but matches no case, so it does nothing.
                        Call ChangeFromSettei_FontSize(Me.Font.Size + 1)

                    Case "フォントサイズ小(&S)"
                        ' At 1pt this asks for 0pt, the Font constructor throws, and the error
                        ' appears as a message while the size stays unchanged.
                        Call ChangeFromSettei_FontSize(Me.Font.Size - 1)

                    Case "前伝票(&J)"
                        ' MoveDenpyo takes 0 for the previous document and 1 for the next.
                        Call MoveDenpyo(0)

                    Case "後伝票(&K)"
                        Call MoveDenpyo(1)

                    Case Else
                End Select
            End If
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strMessage = ex.Message & vbNewLine & vbNewLine _
                                        & .GetMethod.ReflectedType.ToString & vbNewLine _
                                        & .GetMethod.Name
            End With
        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub ChangeFromSettei_Hyoji()
        Dim strErrmessage As String = ""
        Try
            With MDL_Main.g_Settei
                '各種管理データ表示の有無
                For intCnt As Integer = 0 To .Hyoji_ItemName.Count - 1
                    '値を表示の有無設定配列にセット
                    Dim bolValueHyoji As Boolean = .Hyoji_ItemValue(intCnt)
                    ' Hyoji_ItemName and Hyoji_ItemValue are parallel lists matched by index; each
                    ' value is stored as "1" or "0".
                    Dim strKeyHyoji As String = .Hyoji_ItemName(intCnt)
                    ' When per-user display settings are allowed, they are stored under the input
                    ' person; otherwise under the shared owner "9999". ReadUnyo_Settei reads them
                    ' back by the same rule.
                    If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                        'ユーザ単位で運用情報に書き込む(許可の場合)
                        FK01_WriteUnyoInfo("D71", gstrInpMan, strKeyHyoji, If(bolValueHyoji = True, "1", "0"), "", True, True, "", "", "", "")
                    Else
                        '共通単位で運用情報に書き込む
                        FK01_WriteUnyoInfo("D71", "9999", strKeyHyoji, If(bolValueHyoji = True, "1", "0"), "", True, True, "", "", "", "")
                    End If
                Next
            End With

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrmessage = ex.Message & vbNewLine & vbNewLine _
                                    & .GetMethod.ReflectedType.ToString & vbNewLine _
                                    & .GetMethod.Name
            End With
        Finally
            If strErrmessage <> "" Then
                MessageBox.Show(strErrmessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub ChangeFromSettei_Kinou()
        Dim strErrmessage As String = ""
        Try
            With MDL_Main.g_Settei
                '各種機能
                For intCnt As Integer = 0 To .Kinou_ItemName.Count - 1
                    '値を表示の有無設定配列にセット
                    Dim bolValueKinou As Boolean = .Kinou_ItemValue(intCnt)
                    ' Function settings are always per user, whatever gunyHYOJI_SETTEI_TANTO says.
                    Dim strKeyKinou As String = .Kinou_ItemName(intCnt)
                    '機能情報はユーザ単位で運用情報に書き込む
                    FK01_WriteUnyoInfo("D71", gstrInpMan, strKeyKinou, If(bolValueKinou = True, "1", "0"), "", True, True, "", "", "", "")
                Next
            End With
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrmessage = ex.Message & vbNewLine & vbNewLine _
                                    & .GetMethod.ReflectedType.ToString & vbNewLine _
                                    & .GetMethod.Name
            End With
        Finally
            If strErrmessage <> "" Then
                MessageBox.Show(strErrmessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)
        Dim strErrmessage As String = ""
        Try
            'いったんSpreadをロック
            Call HideEditor(True)
            DetailSheet.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)

            Dim oldFont As System.Drawing.Font = Me.Font
            ' Only the family and the size carry over; the new font uses the regular style.
            Me.Font = New System.Drawing.Font(oldFont.Name, PI_fontSize)

            ' The size is saved per user under "FormFontSize", and ReadUnyo_Settei loads it back
            ' into FromFontSize.
            FK01_WriteUnyoInfo("D71", gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True, "", "", "", "")

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrmessage = ex.Message & vbNewLine & vbNewLine _
                                    & .GetMethod.ReflectedType.ToString & vbNewLine _
                                    & .GetMethod.Name
            End With
        Finally
            If strErrmessage <> "" Then
                MessageBox.Show(strErrmessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub ReadUnyo_Settei()
        Dim strErrmessage As String = ""
        Dim windowInfologicList As New List(Of gtypUnyoInfo)
        Try
            With MDL_Main.g_Settei
                '各種管理データ表示の有無
                If gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                    ' The owner choice mirrors ChangeFromSettei_Hyoji, so the display settings are
                    ' read from where they were written.
                    Call FK01_GetUnyoInfo("D71", gstrInpMan, "", windowInfologicList, strErrmessage, "")
                Else
                    Call FK01_GetUnyoInfo("D71", "9999", "", windowInfologicList, strErrmessage, "")
                End If
                For intCnt As Integer = 0 To windowInfologicList.Count - 1
                    Dim strKey As String = windowInfologicList(intCnt).UNYO_KEY
                    ' Only the stored text "1" counts as True; any other value reads as False.
                    Dim bolValue As Boolean = (windowInfologicList(intCnt).UNYO_VAL = "1")
                    '値を表示の有無設定配列にセット
                    For inCnt2 As Integer = 0 To .Hyoji_ItemName.Count - 1
                        ' The first item whose name equals the key takes the value. Stored keys
                        ' that match no item are ignored, and items with no stored row keep their
                        ' current value.
                        If strKey = .Hyoji_ItemName(inCnt2) Then
                            .Hyoji_ItemValue(inCnt2) = bolValue
                            Exit For
                        End If
                    Next
                Next

                ' Function settings and the font size are always read from the input person's own
                ' rows.
                Call FK01_GetUnyoInfo("D71", gstrInpMan, "", windowInfologicList, strErrmessage, "")
                For intCnt As Integer = 0 To windowInfologicList.Count - 1
                    Dim strKey As String = windowInfologicList(intCnt).UNYO_KEY
                    Dim bolValue As Boolean = (windowInfologicList(intCnt).UNYO_VAL = "1")
                    'フォントサイズの特殊処理
                    If strKey = "FormFontSize" Then
                        ' A non-numeric value makes CSng throw, so the rest of the list is skipped
                        ' and the error is shown.
                        .FromFontSize = CSng(windowInfologicList(intCnt).UNYO_VAL)
                    Else
                        '値を表示の有無設定配列にセット
                        For inCnt2 As Integer = 0 To .Kinou_ItemName.Count - 1
                            If strKey = .Kinou_ItemName(inCnt2) Then
                                .Kinou_ItemValue(inCnt2) = bolValue
                                Exit For
                            End If
                        Next
                    End If
                Next

            End With
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErrmessage = ex.Message & vbNewLine & vbNewLine _
                                    & .GetMethod.ReflectedType.ToString & vbNewLine _
                                    & .GetMethod.Name
            End With
        Finally
            If strErrmessage <> "" Then
                MessageBox.Show(strErrmessage, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "CLASS_FK20_DenFascal残高情報の取得"
    'FK20の債権計算処理を呼出、残高を計算して表示する
    Private Function GetSaikenInfo(ByVal PI_ShowUtiwake As Boolean, Optional ByRef PO_usrSaiken As FK20.typFK20Saiken = Nothing) As Integer
        Dim strMsg As String = ""
        Dim frmSaiken As FRM_FK20_URI = Nothing
        Dim usrSaiken As FK20.typFK20Saiken
        usrSaiken = Nothing
        ' Stays -255 unless the calculation succeeds and the dialog is shown.
        GetSaikenInfo = -255
        Try
            ' Customer codes and balances come from m_Toksk, and this entry's DATA_NO is passed as
            ' the entry data number to exclude. The on-screen amounts are then applied below.
            usrSaiken.Initialize_Joken()
            '請求先コード
            usrSaiken.SeqskCd = m_Toksk.CD
            '請求先略名
            usrSaiken.SeqskRm = m_Toksk.RM
            '総額請求先コード
            usrSaiken.SousaiSirskCd = m_Toksk.SOUSAI_SIRSK_CD
            '==========
            '除外条件データNo
            usrSaiken.JogaiJDataNo = 0   'd25
            '除外条件請求データNo
            usrSaiken.JogaiUriDataNo = 0 'd10
            '除外条件入力データNo
            usrSaiken.JogaiNykDataNo = m_Target.DATA_NO
            '==========

            usrSaiken.YSN_T_DAY = m_Toksk.YSN_T_DAY
            usrSaiken.YSN_T_GAK = m_Toksk.YSN_T_GAK
            usrSaiken.YSN_R_DAY = m_Toksk.YSN_R_DAY
            usrSaiken.YSN_R_GAK = m_Toksk.YSN_R_GAK

            usrSaiken.TAX_HSU_FL = m_Toksk.TAX_HSU_FL
            '得意先債権の計算
            If FK20.CalcTokskSaiken(Me.txtDenYmd.Text, usrSaiken, strMsg) <> 0 Then
                ' Leaving here returns -255, and the Finally block shows this message ahead of the
                ' calculator's own text.
                strMsg = "得意先債権情報の失敗しました。" & vbNewLine & vbNewLine & strMsg
                Exit Function
            End If

            'DBにない伝票があれば、そこの合計は現在の残高
            If m_Target.NYUDEN_SYU_FL = 0 OrElse m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                ' For flag 0 or MaeFuri, the document total comes off the receivable balance. CDec
                ' throws on non-numeric label text, which ends in the Catch.
                usrSaiken.UrikkZan -= CDec(TotalAmountLabel.Text)
            End If

            'DBにない伝票があれば、その金額は未取得
            'まだ、現在の未取得は総額から引いてない
            Dim decMitoku As Decimal = CDec(0)    '未取得情報（ＤＢにないもの）

            'spdの行を調べる
            For i As Integer = 0 To spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu

                ' Each record spans DanSuu rows, and field n sits at row i+Fld(n).Dan, column
                ' Fld(n).Retu. For example, with DanSuu 2 and Fld(7).Dan 1, the record at row 4
                ' takes its amount from row 5.
                Dim bolDelete As Boolean = SpdComm.GetCellValue_Boolean(spd1_Main, i + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu)
                Dim strSyoriKbn As String = SpdComm.GetCellValue_String(spd1_Main, i + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu)
                Dim strDenDate As String = SpdComm.GetCellValue_Date(spd1_Main, i + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu)

                '削除対象の行なら次へ
                If bolDelete Then
                    GoTo Next_i
                End If

                '入力が614（期末請求）、61D、61Fで
                '日付が伝票内容日付以降なら
                If strSyoriKbn = "614" OrElse strSyoriKbn = "61D" OrElse strSyoriKbn = "61F" Then
                    ' The dates are compared as strings, so the order is right only while both use
                    ' the same fixed-width format.
                    If strDenDate >= txtDenYmd.Text Then
                        decMitoku += SpdComm.GetCellValue_Decimal(spd1_Main, i + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu)
                    End If
                End If
' Deleted rows jump here and skip the summing.
Next_i:
            Next i
            '現在の未取得に加算
            usrSaiken.MiotiUkete += decMitoku

            '売上合計金額
            usrSaiken.UrikkSaiken = usrSaiken.UrikkZan + usrSaiken.MiotiUkete

            ' Maeuke adds the document total to MukeZan; MaeFuri, below, subtracts it there as
            ' well as from UrikkZan above.
            If m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Maeuke Then
                usrSaiken.MukeZan += CDec(TotalAmountLabel.Text)
            End If

            If m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                usrSaiken.MukeZan -= CDec(TotalAmountLabel.Text)
            End If

            ' Worked example: UrikkZan 95000, MiotiUkete 15000 gives UrikkSaiken 110000.
            ' KaikkSaimu 3000 and MukeZan 2000 leave 105000, and JyuZan 10000 makes EigyoSaiken
            ' 115000.
            usrSaiken.JunUrikkSaiken = usrSaiken.UrikkSaiken - usrSaiken.KaikkSaimu - usrSaiken.MukeZan

            usrSaiken.EigyoSaiken = usrSaiken.JunUrikkSaiken + usrSaiken.JyuZan


            '表示する
            frmSaiken = New FRM_FK20_URI(usrSaiken)
            frmSaiken.ShowDialog(Me)
            ' The form is disposed and cleared here, so the Finally block disposes it only if
            ' ShowDialog threw.
            frmSaiken.Dispose()
            frmSaiken = Nothing

            GetSaikenInfo = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strMsg = ex.Message & vbNewLine & vbNewLine _
                                    & .GetMethod.ReflectedType.ToString & vbNewLine _
                                    & .GetMethod.Name
            End With
        Finally
            If Not frmSaiken Is Nothing Then
                Try
                    frmSaiken.Dispose()
                    frmSaiken = Nothing
                Catch ex As Exception
                    'ここでのエラーは無視する
                End Try
            End If
            ' Without an error this is still empty, so a successful call shows nothing more.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

End Class
