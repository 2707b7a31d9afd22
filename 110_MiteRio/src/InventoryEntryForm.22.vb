' Launches master-maintenance screens as separate processes without waiting for them. A background
' worker then watches for each screen to register itself. The same code builds and routes the
' title menu and applies and persists the per-user display, function and font settings.
' KickMstExe_NoWait disables the form, checks for a running instance and takes the exclusive
' entry, starts the EXE, and then starts bgwKick_NoWait. That worker polls ReadPgHandle until the
' screen shows up or a retry limit runs out, and its completion handler re-enables the form.
' m_BgKick carries the target program id and any error text between the launching method, the
' worker and the completion handler. ReadUnyo_Settei fills g_Settei, the settings dialog edits it,
' and the ChangeFromSettei_* methods apply it and write it back under program key "D41".
Option Explicit On

Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "RRM POINT"


#Region "別プロセス起動に必要な変数の定義"

#End Region


#End Region

#Region "関数名　：　KickMstExe_NoWait"

    '/// <summary>
    '/// マスタ画面を別プロセスで表示（終了待ちはしない）
    '/// </summary>
    '/// <param name="PI_MstPgName">呼び出し元PG名称（エラーメッセージ表示用）</param>
    '/// <param name="PI_MstPgId">呼び出し元PG Id</param>
    '/// <param name="PI_MstExeName">呼び出しPG EXEファイル名</param>
    '/// <param name="PI_Cd">検索項目にセットするコード</param>
    '/// <remarks></remarks>
    '/// --------------------------------------------------------------------------------------------------
    Private Sub KickMstExe_NoWait(ByVal PI_MstPgName As String,
                                 ByVal PI_MstPgId As String,
                                 ByVal PI_MstExeName As String,
                                 ByVal PI_Cd As String)

        ' Working values. strErrMsg is the single message shown from the Finally block when the
        ' form is restored.
        Dim MstFullPathFileName As String = ""
        Dim MstKickParam As String = ""
        Dim strErrMsg As String = ""
        Dim strEntryPgId As String = ""
        Dim strErrMsgBASE As String = ""
        Dim rtn As Integer

        Dim MstPg_Handle As IntPtr                                '別プロセス起動画面用

        Dim MstProcess As Process

        ' Progress flags read in Finally. bgKickStarted means the entry check passed, mstStarted
        ' means the EXE was launched, and bgwKickStarted means the worker now owns re-enabling the
        ' form.
        Dim bgKickStarted As Boolean = False
        Dim mstStarted As Boolean = False
        Dim bgwKickStarted As Boolean = False

        Try
            '-------------------------------------------------------------------------------------
            ' 画面終了時に必要なパラメータのセット
            '-------------------------------------------------------------------------------------

            'バックグラウンド起動情報の初期化
            m_BgKick.Initialize()

            ' TargetPgId is read by the worker thread, so it must be set before RunWorkerAsync is
            ' called further down.
            m_BgKick.TaskType = bgKickType.Mst_NoWait
            m_BgKick.TargetPgId = PI_MstPgId

            '画面Disable
            Me.Enabled = False

            '起動するEXEのフルパスファイル名
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, PI_MstExeName, MstFullPathFileName)

            '起動時パラメータセット
            MstKickParam = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & CStr(0) & " " & PI_Cd.Trim()

            '========================================================================================
            '別プロセスで起動される画面が、何らかの理由ですでに起動され表示されている場合、
            '最前面に表示してTRUEを返す。
            'FALSEの場合、このファンクションで何らかのエラーが発生している。
            '========================================================================================
            If CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", strErrMsg) <> 0 Then
                ' Any nonzero result ends here. The form is still re-enabled by Finally because
                ' the worker has not started.
                Exit Sub
            End If

            '自分を最前面にする
            MstPg_Handle = Me.Handle
            ' A negative result aborts. strErrMsg, as filled by the call, is then shown from
            ' Finally.
            If FK01.FK01_FncToTopGamen(MstPg_Handle, strErrMsg) < 0 Then
                Exit Sub
            End If

            '----------------------------------------------------------------------
            ' 起動、終了チェック
            '----------------------------------------------------------------------
            '起動、終了チェック関数　入力値OK時
            rtn = FK01.FK01_FncEntry_PGID(PI_MstPgId, strEntryPgId, strErrMsgBASE, strErrMsg, False)

            ' Only 0 continues. A positive value means another terminal already holds the entry,
            ' and its name comes back in strErrMsgBASE for the message. A negative value exits
            ' with whatever message the call supplied.
            Select Case rtn

                Case 0
                    'OKの場合、特に何もしない。

                Case Is > 0

                    '既に起動されている場合
                    '終了
                    strErrMsg = "他の端末で 『" & strErrMsgBASE & "』 が起動されているため、" & vbNewLine & _
                                "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"

                    Exit Sub

                Case Else

                    Exit Sub

            End Select
            ' From here on the entry for PI_MstPgId counts as taken, so a failed launch must
            ' release it in Finally.
            bgKickStarted = True


            ' The parameters are passed as one space-separated string. For example, with PI_Cd "
            ' A01 " the last argument becomes "A01", after the fixed "0" field.
            MstProcess = Process.Start(MstFullPathFileName, MstKickParam)


            If MstProcess Is Nothing Then
                strErrMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                Exit Sub
            Else
                mstStarted = True
                ' Disposing the Process object only releases this side's handle to it; the
                ' launched screen keeps running.
                MstProcess.Dispose()
            End If

            'バックグラウンドタスク実行
            bgwKick_NoWait.RunWorkerAsync()
            ' Once set, the Finally block leaves the form disabled.
            ' bgwKick_NoWait_RunWorkerCompleted is then responsible for enabling it and showing
            ' any error.
            bgwKickStarted = True

            ' Exit Sub still runs Finally. With bgwKickStarted True, Finally does nothing.
            Exit Sub


        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method, so the message is the exception text
            ' followed by the class and method name. The same pattern is used in every handler
            ' below.
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally

            ' Runs on every early exit and exception before the worker started, so the form is
            ' never left disabled on those paths.
            If Not bgwKickStarted Then

                '再度画面有効
                MstPg_Handle = Me.Handle                '自分自身のフォーカスぬけ防止関数をコール（自画面のHandleをセット）
                ' Brings this form back to the top. An empty message argument is passed, so any
                ' error from the call is not shown.
                Call FK01.FK01_FncToTopGamen(MstPg_Handle, "")

                Me.Enabled = True

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' The entry was taken but no process started, so it is released here. If the
                ' process started but RunWorkerAsync failed, mstStarted is True and the entry is
                ' kept.
                If bgKickStarted AndAlso
                    Not mstStarted Then
                    '排他キー解除
                    rtn = FK01.FK01_FncClear_PGID(PI_MstPgId, strErrMsg)
                    If rtn <> 0 Then
                        MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End If

        End Try

    End Sub
#End Region

#Region "バックグラウンドcom02"
    ''' <summary>
    ''' Runs on a worker thread and polls the launched program's registration. e.Result is 0 when
    ''' the screen was detected or polling timed out. It is -255 on a read error or exception, with
    ''' the text in m_BgKick.ErrMsg.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork

        ' The loop gives up after the 501st "not started" answer. With Sleep(100) per pass, that
        ' is at least 500 pauses plus query time.
        Const intNOT_START_CNT_MAX = 500

        Dim intNotStartCnt As Integer

        Try
            ' Default result, kept if the loop is left through Exit Sub or an exception.
            e.Result = -255
            m_BgKick.ErrMsg = ""

            intNotStartCnt = 0
            Do
                Sleep(100)

                ' ReadPgHandle returns 0 when the row was found, 15 when the query reports Inv,
                ' and anything else as a failure.
                Select Case ReadPgHandle(m_BgKick.TargetPgId, m_BgKick.ErrMsg)

                    Case 0
                        '起動検出
                        Exit Do

                    Case 15
                        intNotStartCnt = intNotStartCnt + 1
                        '未起動　＆　規定回数以上検出
                        If intNotStartCnt > intNOT_START_CNT_MAX Then
                            ' A timeout is not reported as an error. Result becomes 0, so the form
                            ' is simply re-enabled.
                            Exit Do
                        End If

                    Case Else
                        ' Leaves Result at -255. The error text has already been placed in
                        ' m_BgKick.ErrMsg by ReadPgHandle.
                        Exit Sub

                End Select
            Loop

            e.Result = 0

        Catch ex As Exception
            ' The message is stored in m_BgKick.ErrMsg rather than shown, because this runs off
            ' the UI thread. The completion handler displays it.
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : m_BgKick.ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        End Try

    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged
    End Sub

    ''' <summary>
    ''' Raised after DoWork ends and touches the form, so it must run where the form was created.
    ''' Every path, including the nonzero result that leaves through Exit Sub, re-enables the form
    ''' in Finally.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try
            Select Case CInt(e.Result)

                Case 0
                Case Else
                    ' Falls back to a generic background-error text when the worker left no
                    ' message, for example after the read returned -255 with an empty message.
                    If m_BgKick.ErrMsg <> "" Then
                        strErrMsg = m_BgKick.ErrMsg
                    Else
                        strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                    End If
                    Exit Sub
            End Select

        Catch ex As Exception
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            Me.Enabled = True
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region "別PGの指定IDのウィンドウハンドルを取得します"
    ''' <summary>
    ''' Returns only a status: 0 when C14_ACTIVE_PG has a nonzero HWND row for this program id,
    ''' terminal and company, 15 when the adapter returns Inv, and -255 otherwise. The handle value
    ''' itself is not returned.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        'PI_PgId　　：　取得する起動PGのID（ログインマスタのID）
        'PO_ErrMsg  ：　呼出もとへ返却するエラーメッセージ

        Dim retData As Integer = -255       '関数戻り値
        ' The adapter's error code, compared against Com01Err values below.
        Dim errNO As Com01Def.Com01Err   '関数戻り値
        Dim strSql As String                'SQL文格納用
        Dim ds As DataSet = Nothing         'レコード受け取り

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)
            ' A blank or all-space id fails immediately with -255 and a message. No query is run.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '一覧取得ＳＱＬ
            strSql = ""
            strSql = strSql & "SELECT HWND "        '手動入力されたIDのハンドル取得

            'FROM
            strSql = strSql & "FROM C14_ACTIVE_PG "

            'WHERE
            strSql = strSql & "WHERE "
            strSql = strSql & " HWND <> 0 AND "             '無効行値スキップ
            ' Each literal has its single quotes doubled, so an id like A'B is sent as 'A''B'.
            strSql = strSql & " PG_ID = " & "'" & Replace(PI_PgId, "'", "''") & "' AND "                  '=PI_PgId
            ' Restricting to this terminal and company means a copy of the program running
            ' elsewhere is not detected here.
            strSql = strSql & " TANID = " & "'" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "          '自端末固定
            strSql = strSql & " KAISYA_CD = " & "'" & Replace(FK01.gstrKaiCd, "'", "''") & "' "      '自会社固定

            '別PG起動テーブルよりハンドルを取得
            ds = New DataSet
            errNO = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")
            If errNO <> 0 Then
                ' Inv is the one error the worker treats as "not started yet", so it returns 15
                ' without a message and polling continues.
                If errNO = Com01Def.Com01Err.Inv Then
                    retData = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            retData = 0

        Catch ex As Exception
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Exit Try
        Finally
            Try
                ' Disposal failures are swallowed so that they cannot replace the status being
                ' returned.
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return retData

    End Function
#End Region

#Region "関数名　：　SetMyTitleMenu"

    ''' <summary>
    ''' Adds "previous slip", "next slip" and "other" after the common items from FK01_SetTitleMenu.
    ''' The five option entries hang under "other" because menu still points to it. Each call adds
    ''' the items and handlers again, so a second call would double them.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim menu As ToolStripMenuItem
        Dim menuItem As ToolStripMenuItem
        Dim strErrMsg As String = ""
        Try
            FK01.FK01_SetTitleMenu(Me.titleMenu)

            menu = New ToolStripMenuItem
            menu.Text = "前伝票(&J)"
            Me.titleMenu.Items.Add(menu)

            menu = New ToolStripMenuItem
            menu.Text = "後伝票(&K)"
            Me.titleMenu.Items.Add(menu)

            menu = New ToolStripMenuItem
            menu.Text = "その他(&O)"
            Me.titleMenu.Items.Add(menu)

            '"その他(&O)"
            menuItem = New ToolStripMenuItem
            menuItem.Text = "メール送信(入庫へ)(&Z)"
            menu.DropDownItems.Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = "伝票設定(&D)"
            menu.DropDownItems.Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = "フォントサイズ大(&B)"
            menu.DropDownItems.Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = "フォントサイズ小(&S)"
            menu.DropDownItems.Add(menuItem)

            menuItem = New ToolStripMenuItem
            menuItem.Text = "明細列幅クリア(&W)"
            menu.DropDownItems.Add(menuItem)

            'MenuItemにEventハンドラを追加
            For i As Integer = 0 To titleMenu.Items.Count - 1

                If TypeOf (titleMenu.Items(i)) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    Dim dropMenu As ToolStripMenuItem = CType(titleMenu.Items(i), ToolStripMenuItem)
                    For j As Integer = 0 To dropMenu.DropDownItems.Count - 1
                        AddHandler dropMenu.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next

                End If

            Next

        Catch ex As Exception
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "関数名　：　TitleMenuItem_Click"

    ''' <summary>
    ''' Items with a Tag open another program by that Tag. Untagged items are dispatched by their
    ''' Text, which must match exactly the strings used in SetMyTitleMenu. A click on "other" itself
    ''' matches no case and does nothing.
    ''' </summary>
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menu As ToolStripMenuItem
        Dim strErrMsg As String = ""
        Try
            menu = DirectCast(sender, ToolStripMenuItem)

            If menu.Tag IsNot Nothing Then

                '別プログラムを開く
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CStr(menu.Tag))
                ' Blocks the UI thread for 1000 ms so the wait cursor stays visible while the
                ' other program opens.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default

            Else
                'TITLEメニューのEventハンドラ
                Select Case menu.Text
                    Case "メール送信(入庫へ)(&Z)"

                        btnMail_Click(Nothing, Nothing)

                    Case "伝票設定(&D)"

                        '◇伝票設定（個人）
                        '伝票設定フォーム
                        HideEditor(True)
                        ' The editor is closed and the active cell moved to the current row's
                        ' first field before the dialog opens. The same is done before a font
                        ' change.
                        MainSpread.ActiveSheet.SetActiveCell(Me.m_curRow, Me.m_SpdInfo.Fld(0).Retu)

                        Dim frm As New FRM_D41_011
                        Dim ds As DialogResult

                        '伝票設定（個人）
                        ds = frm.ShowDialog()
                        ' Nothing is applied or saved on Cancel. On OK the display settings are
                        ' applied and saved first, then the header is shrunk in add, delete and
                        ' edit modes, then the function settings are saved.
                        If ds = Windows.Forms.DialogResult.OK Then
                            Call ChangeFromSettei_Hyoji()

                            If HeaderGroup.Visible Then
                                If Me.m_Mode = MyMode.AddEntry OrElse Me.m_Mode = MyMode.DeleteEntry OrElse Me.m_Mode = MyMode.EditEntry Then
                                    Call Me.ShrinkHeaderPanel(strErrMsg)
                                End If
                            End If
                            Call ChangeFromSettei_Kinou()
                        End If

                    Case "フォントサイズ大(&B)"
                        'フォント拡大
                        Call Me.ChangeFromSettei_FontSize(Me.Font.Size + 1)

                    Case "フォントサイズ小(&S)"
                        'フォント縮小
                        Call Me.ChangeFromSettei_FontSize(Me.Font.Size - 1)

                    Case "明細列幅クリア(&W)"
                        Call Me.SetspdWidthClear()

                    Case "前伝票(&J)"

                        ' 0 moves to the previous slip and 1 to the next, matching the menu
                        ' captions.
                        Call Me.MoveDenpyo(0)

                    Case "後伝票(&K)"

                        Call Me.MoveDenpyo(1)

                End Select
            End If

        Catch ex As Exception
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "フォームの設定をコントロールに反映(g_Settei)"
    ''' <summary>
    ''' Applies g_Settei's display flags by index and persists each one. Indices 0 to 3 change
    ''' controls; any further index is only saved. Afterwards every row group is refreshed.
    ''' </summary>
    Private Sub ChangeFromSettei_Hyoji()
        Dim strErrMsg As String = ""
        Try
            With g_Settei
                Dim buf As Control


                For iCnt As Integer = 0 To .Hyoji_ItemName.Count - 1
                    Dim value As Boolean = .Hyoji_ItemValue(iCnt)

                    buf = Nothing

                    Select Case iCnt

                        '摘要
                        Case 0
                            lblTekiyou_Title.Visible = value
                            txtTekiCd.Visible = value
                            txtTekiNm1.Visible = value
                            txtTekiNm2.Visible = value

                            ' Only the remarks group uses buf, so its parent container is shown
                            ' when the setting turns on. The parent is never hidden here.
                            buf = lblTekiyou_Title

                        Case 1
                            '台数
                            Me.spd1_Main.Columns(Me.m_SpdInfo.Fld(9).Retu).Visible = value
                        Case 2
                            'ケース
                            Me.spd1_Main.Columns(Me.m_SpdInfo.Fld(11).Retu).Visible = value
                        Case 3
                            '種別と側数
                            Dim lst As List(Of SpdComm2.gtypSpdFldInfo) = New List(Of SpdComm2.gtypSpdFldInfo)
                            lst.Add(Me.m_SpdInfo.Fld(15))
                            lst.Add(Me.m_SpdInfo.Fld(13))
                            For iCnt2 As Integer = 0 To lst.Count - 1
                                ' The column stays visible. Only the header text of fields 15 and
                                ' 13 turns transparent when the setting is off.
                                Me.spd1_Main.ColumnHeader.Cells(lst(iCnt2).Dan, lst(iCnt2).Retu).ForeColor _
                                             = If(value,
                                                    Color.Black,
                                                    Color.Transparent)
                            Next

                    End Select

                    If buf IsNot Nothing Then
                        If value Then
                            buf.Parent.Visible = True
                        End If
                    End If

                    Dim setKey As String = .Hyoji_ItemName(iCnt)

                    ' The display settings are saved per user when gunyHYOJI_SETTEI_TANTO is Ari,
                    ' otherwise under the shared id "9999". ReadUnyo_Settei reads them back with
                    ' the same choice.
                    If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then

                        Call FK01.FK01_WriteUnyoInfo("D41", FK01.gstrInpMan, setKey, If(value, "1", "0"), "", True, True, "", "", "", "")

                    Else

                        Call FK01.FK01_WriteUnyoInfo("D41", "9999", setKey, If(value, "1", "0"), "", True, True, "", "", "", "")

                    End If

                Next

                ' Steps through the first row of each multi-row record. For example, DanSuu 2 with
                ' RowCount 6 refreshes rows 0, 2 and 4.
                For i As Integer = 0 To Me.spd1_Main.RowCount - 1 Step m_SpdInfo.DanSuu
                    SpdSetCellState_OneLine(i)
                Next

            End With
        Catch ex As Exception
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Function settings are always saved under the current user's id, regardless of the
    ''' display-setting scope. Each value is stored as "1" or "0".
    ''' </summary>
    Private Sub ChangeFromSettei_Kinou()
        Dim strErrMsg As String = ""
        Try
            With g_Settei
                For iCnt As Integer = 0 To .Kinou_ItemName.Count - 1
                    Dim value As Boolean = .Kinou_ItemValue(iCnt)
                    Dim setKey As String = .Kinou_ItemName(iCnt)

                    Call FK01.FK01_WriteUnyoInfo("D41", FK01.gstrInpMan, setKey, If(value, "1", "0"), "", True, True, "", "", "", "")
                Next

            End With
        Catch ex As Exception
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


    End Sub

    Private Sub ChangeFromSettei_FontSize(ByVal PI_fontSize As Single)
        Dim strErrMsg As String = ""

        Try
            HideEditor(True)
            MainSpread.ActiveSheet.SetActiveCell(Me.m_curRow, Me.m_SpdInfo.Fld(0).Retu)

            Dim fnt As Font = Me.Font
            Me.Font = New Font(fnt.Name, PI_fontSize)

            ' The size stored is the one read back from Me.Font after assignment, so it matches
            ' what was actually applied. ReadUnyo_Settei loads it into FromFontSize.
            Call FK01.FK01_WriteUnyoInfo("D41", FK01.gstrInpMan, "FormFontSize", CStr(Me.Font.Size), "", True, True, "", "", "", "")


        Catch ex As Exception
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region "スプレッドの列幅をクリア"

    Private Sub SetspdWidthClear()
        Dim strErrMsg As String = ""
        Try

            ' The grid is not resized here. Only the stored widths are cleared, and the message
            ' tells the user to reopen the screen.
            MessageBox.Show("保存されてる明細列幅をクリアして初期値に戻します。" & vbCrLf & _
                            "一旦伝票入力画面を終了して開きなおしてください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

            m_saveSpdWidth = False
            ' Blanks the spdWidth entry in this program's ini file, under a section named after
            ' the form.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", "")


        Catch ex As Exception
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region "各PG用運用情報の読込"
    ''' <summary>
    ''' Loads the persisted settings into g_Settei in two passes. Display flags are read from the
    ''' user or "9999" scope, matching ChangeFromSettei_Hyoji. Function flags and the font size are
    ''' read from the user scope.
    ''' </summary>
    Private Sub ReadUnyo_Settei()
        Dim strErrMsg As String = ""
        Dim unyoInfo As New List(Of FK01.gtypUnyoInfo)
        Dim value As Boolean

        Try
            With g_Settei
                If FK01.gunyHYOJI_SETTEI_TANTO = FKDef.genmKyokaKbn.Ari Then
                    Call FK01.FK01_GetUnyoInfo("D41", FK01.gstrInpMan, "", unyoInfo, strErrMsg, "")
                Else
                    Call FK01.FK01_GetUnyoInfo("D41", "9999", "", unyoInfo, strErrMsg, "")
                End If


                For i As Integer = 0 To unyoInfo.Count - 1
                    Dim updItemName As String = unyoInfo(i).UNYO_KEY
                    ' Only "1" is True. Any other stored value, including an empty one, reads as
                    ' False.
                    value = (unyoInfo(i).UNYO_VAL = "1")

                    For iCntIndex As Integer = 0 To .Hyoji_ItemName.Count - 1
                        ' Keys are matched by exact name and the first match wins. Keys with no
                        ' matching item are ignored, so their defaults stay in g_Settei.
                        If updItemName = .Hyoji_ItemName(iCntIndex) Then
                            .Hyoji_ItemValue(iCntIndex) = value
                            Exit For
                        End If
                    Next

                Next

                Call FK01.FK01_GetUnyoInfo("D41", FK01.gstrInpMan, "", unyoInfo, strErrMsg, "")


                For i As Integer = 0 To unyoInfo.Count - 1
                    Dim updItemName As String = unyoInfo(i).UNYO_KEY
                    value = (unyoInfo(i).UNYO_VAL = "1")

                    If updItemName = "FormFontSize" Then

                        ' The stored text is converted with CSng. A value that cannot be converted
                        ' throws, and the error is shown by this method's Finally block.
                        .FromFontSize = CSng(unyoInfo(i).UNYO_VAL)

                    Else

                        For iCntIndex As Integer = 0 To .Kinou_ItemName.Count - 1
                            If updItemName = .Kinou_ItemName(iCntIndex) Then
                                .Kinou_ItemValue(iCntIndex) = value
                                Exit For
                            End If
                        Next

                    End If

                Next
            End With
        Catch ex As Exception
            Dim st As New StackTrace : Dim sf As StackFrame = st.GetFrame(0) : strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

End Class
