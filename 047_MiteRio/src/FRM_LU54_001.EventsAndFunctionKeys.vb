' Turns a double-click on the spdMain grid into the launch of a separate entry program for the
' clicked slip number. It checks permission, checks whether that program is already displayed,
' registers it through FK01_FncEntry_PGID, starts it with Process.Start, then polls ReadPgHandle
' until the C14_ACTIVE_PG table shows a nonzero window handle for it. F11 writes an operation log
' line, builds condition text and hands the grid to the Excel output routine. Space/F4 handlers
' open per-type lookups for the slip-number boxes, and Validated handlers pad those boxes and keep
' From/To ordered. ReadIni restores the radio and checkbox state from the program's ini file.
Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

    '******************************************************************************
    '全体共通処理（FkHB_LU54 ==>> FK01.FK01_FncEntry_PGID）
    '******************************************************************************
    '**** 共通定数 ************************************************

    '**** Form内 共通定数 ****************************************
    '**** Form内 共通変数 ****************************************

    '******************************************************************************
    'Form部品イベント(spdMain_CellDoubleClick)
    '******************************************************************************
#Region "Form部品イベント(spdMain_CellDoubleClick)"
    ''' <summary>
    ''' Form部品イベント(spdMain_CellDoubleClick)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' Output argument of FK01_FncCheckHyojiPG below.
        Dim PG_HANDLE As IntPtr
        ' Slip number taken from the key column of the clicked block; it becomes the last token of
        ' the command line passed to the launched program.
        Dim DenNo As Integer

        ' Finally shows any non-empty value, so paths that exit quietly (no permission, blank row)
        ' leave this empty.
        Dim strErrMsg As String = ""
        Dim nRet As Integer
        Dim strSendTxt As String
        Dim strPgId As String
        Dim strEntryPgName As String
        Dim strPgName As String = ""

        ' Program ID used for the already-running check, the registration call and the polling
        ' loop; strExeName is the full path built by Com05_PathBuild.
        Dim strPrgName As String = ""
        Dim strExeName As String = ""
        Try
            ' Column layout: columns 0–10 follow whichever radio button is checked, with the key
            ' in column 0. The blocks 11–20, 21–30, 31–39 and 40–49 are fixed types with the key
            ' in each block's first column, and 50 and above are the production block. Example: a
            ' double-click on column 25 falls in 21–30, so DenNo is read from column 21 and
            ' C_URI_PGID / C_URI_EXENAME are used.
            If e.Column < 11 Then
                ' Select Case True runs the first case whose radio is checked; if none is checked,
                ' no key, program ID or path is set.
                Select Case True
                    Case radJyu.Checked
                        ' A missing viewing permission for this slip type ends the handler without
                        ' a message.
                        If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then
                            Exit Sub
                        End If
                        ' A blank key cell is an empty row; leaving here keeps the CInt below from
                        ' running on empty text.
                        If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                            Exit Sub
                        End If
                        ' Non-numeric cell text makes CInt throw, which the Catch turns into a
                        ' message.
                        DenNo = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
                        strPgName = "受注入力"
                        strPrgName = C_JYU_PGID
                        Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_JYU_EXENAME, strExeName)
                    Case radUri.Checked
                        If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri) = False Then
                            Exit Sub
                        End If
                        If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                            Exit Sub
                        End If
                        DenNo = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
                        strPgName = "売上入力"
                        strPrgName = C_URI_PGID
                        Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URI_EXENAME, strExeName)
                    Case radHtu.Checked
                        If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Htu) = False Then
                            Exit Sub
                        End If
                        If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                            Exit Sub
                        End If
                        DenNo = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
                        strPgName = "発注入力"
                        strPrgName = C_HTU_PGID
                        Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_HTU_EXENAME, strExeName)
                    Case radSir.Checked
                        If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir) = False Then
                            Exit Sub
                        End If
                        If spdMain.ActiveSheet.Cells(e.Row, 0).Text = "" Then
                            Exit Sub
                        End If
                        DenNo = CInt(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
                        strPgName = "仕入入力"
                        strPrgName = C_SIR_PGID
                        Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_SIR_EXENAME, strExeName)
                End Select
            ElseIf e.Column >= 11 And e.Column < 21 Then
                ' Blocks from column 11 onward ignore the radio buttons; each block checks the
                ' permission of its own slip type.
                If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Jyu) = False Then
                    Exit Sub
                End If
                If spdMain.ActiveSheet.Cells(e.Row, 11).Text = "" Then
                    Exit Sub
                End If
                DenNo = CInt(spdMain.ActiveSheet.Cells(e.Row, 11).Text)
                strPgName = "受注入力"
                strPrgName = C_JYU_PGID
                Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_JYU_EXENAME, strExeName)
            ElseIf e.Column >= 21 And e.Column < 31 Then
                If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Uri) = False Then
                    Exit Sub
                End If
                If spdMain.ActiveSheet.Cells(e.Row, 21).Text = "" Then
                    Exit Sub
                End If
                DenNo = CInt(spdMain.ActiveSheet.Cells(e.Row, 21).Text)
                strPgName = "売上入力"
                strPrgName = C_URI_PGID
                Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URI_EXENAME, strExeName)
            ElseIf e.Column >= 31 And e.Column < 40 Then
                If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Htu) = False Then
                    Exit Sub
                End If
                If spdMain.ActiveSheet.Cells(e.Row, 31).Text = "" Then
                    Exit Sub
                End If
                DenNo = CInt(spdMain.ActiveSheet.Cells(e.Row, 31).Text)
                strPgName = "発注入力"
                strPrgName = C_HTU_PGID
                Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_HTU_EXENAME, strExeName)
            ElseIf e.Column >= 40 And e.Column < 50 Then
                If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Sir) = False Then
                    Exit Sub
                End If
                If spdMain.ActiveSheet.Cells(e.Row, 40).Text = "" Then
                    Exit Sub
                End If
                DenNo = CInt(spdMain.ActiveSheet.Cells(e.Row, 40).Text)
                strPgName = "仕入入力"
                strPrgName = C_SIR_PGID
                Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_SIR_EXENAME, strExeName)
            Else
                ' Every column from 50 upward lands here and uses the production permission value,
                ' key column and program.
                If FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_Prd) = False Then
                    Exit Sub
                End If
                If spdMain.ActiveSheet.Cells(e.Row, 50).Text = "" Then
                    Exit Sub
                End If
                DenNo = CInt(spdMain.ActiveSheet.Cells(e.Row, 50).Text)
                strPgName = "生産入力"
                strPrgName = C_PRD_PGID
                Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_PRD_EXENAME, strExeName)
            End If

            ' Disabled form and wait cursor last through the launch and polling; Finally restores
            ' both on every exit, including the Exit Sub paths inside Try.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Space-separated command line: company code, input person, terminal, terminal name,
            ' the literal tokens "0" and "即時修正", then the slip number. With DenNo = 1234 the line
            ' ends in "即時修正 1234".
            strSendTxt = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & _
                         FK01.gstrTanmatuName & " 0 即時修正 " & CStr(DenNo)

            '既起動チェック
            nRet = FK01.FK01_FncCheckHyojiPG(strPrgName, PG_HANDLE, strErrMsg)
            ' A negative result stops here, and whatever FK01_FncCheckHyojiPG left in strErrMsg is
            ' shown by Finally. A result of 15 means the target is already on screen, so the user
            ' is told to close it first.
            If nRet < 0 Then
                Exit Sub
            ElseIf nRet = 15 Then '起動済
                MessageBox.Show(strPgName & "は表示中です。先に閉じてください", C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '起動PG管理テーブル書き込み
            strPgId = ""
            ' Both are output arguments of FK01_FncEntry_PGID and start empty.
            strEntryPgName = ""
            ' Registers the program before starting it. A positive result means another terminal
            ' holds the entry; the message then names the program reported in strEntryPgName. A
            ' negative result keeps the text the call left in strErrMsg.
            nRet = FK01.FK01_FncEntry_PGID(strPrgName, strPgId, strEntryPgName, strErrMsg, False)
            If nRet <> 0 Then
                If nRet > 0 Then
                    strErrMsg = "他の端末で 『" & strEntryPgName & "』 が起動されているため、" & vbCrLf & _
                             "この端末で 『" & strPgName & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' Process.Start returns Nothing when no new process was started; the failure text is
            ' put in front of any earlier message.
            If System.Diagnostics.Process.Start(strExeName, strSendTxt) Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            End If

            ' Polling counter. Each pass sleeps 100 ms on the UI thread and then asks ReadPgHandle
            ' whether the launched program has written a nonzero handle.
            Dim my_time As Integer
            my_time = 0
            Do
                System.Threading.Thread.Sleep(100)
                ' ReadPgHandle returns 0 when the row exists, 15 when it does not yet, and -255 on
                ' error.
                nRet = ReadPgHandle(strPrgName, strErrMsg)
                Select Case nRet
                    Case 0 'OK
                        Exit Do
                    Case 15 '未検出
                        ' The counter reaches 51 on the 51st not-found result, so the wait gives
                        ' up after about 5.1 seconds of sleeping and ends without a message.
                        my_time = my_time + 1
                        If my_time <= 50 Then
                            Continue Do
                        Else
                            Exit Do
                        End If
                    Case Else  'NG
                        ' ReadPgHandle already shows its own error dialog in its Finally; clearing
                        ' the text here keeps Finally from showing a second one.
                        strErrMsg = ""
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            ' The message combines the exception text with the declaring type and name taken from
            ' frame 0 of a new StackTrace, which is this method.
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame
            stkFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stkFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        stkFrame.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Single place where this handler's errors are shown, after the form is usable again.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "共通部品Subルーチン群"
    '******************************************************************************
    '共通部品Subルーチン群(ReadPgHandle）
    '******************************************************************************
#Region "共通部品Subルーチン群(ReadPgHandle）"
    ''ｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪ
    ''機能    : PGハンドルをC14_ACTIVE_PGから読み込むSub
    ''引数    : PI_PgId     I  対象プログラム名
    ''        　PO_ErrMsg  O  エラーメッセージ
    ''戻り値  : 0          :  正常
    ''        　15         :  一覧取得 該当データ無し
    ''        　-255       :  エラー
    ''備考    :
    ''ｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪｪ
    ''-------------------------------------------------------------------------------
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Preset to -255, so every Exit Try before the success points returns the error code.
        ReadPgHandle = -255
        Dim strSQLTxt As String
        Dim dsTmp As DataSet = Nothing
        Dim cErr As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            ' Trimming makes an all-blank ID count as missing.
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQLTxt = ""
            ' Matches only rows with a nonzero HWND for this program, this terminal and this
            ' company. A registered row whose handle is still 0 therefore reads as not found, and
            ' the caller keeps polling.
            strSQLTxt = strSQLTxt & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQLTxt = strSQLTxt & " WHERE"
            strSQLTxt = strSQLTxt & "   HWND <> 0 AND "
            ' Each literal has its single quotes doubled before being placed between quotes in the
            ' SQL text.
            strSQLTxt = strSQLTxt & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQLTxt = strSQLTxt & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQLTxt = strSQLTxt & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            dsTmp = New DataSet()
            ' Only the returned status is used; the rows placed in dsTmp are never read, and the
            ' HWND value is not passed back.
            cErr = FK01.gcnnMain.ExecuteAdapter(strSQLTxt, dsTmp, "")
            ' A negative status means the read failed.
            If CInt(cErr) < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If
            ' Com01Def.Com01Err.Inv is treated as no matching row, which the caller counts as not
            ' yet registered.
            If cErr = Com01Def.Com01Err.Inv Then
                ReadPgHandle = 15 '未検出
                Exit Try
            End If

            ReadPgHandle = 0 '正常
            Exit Try

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame
            stkFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stkFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        stkFrame.GetMethod.Name

        Finally
            ' Every error text is shown here before returning, so callers that receive -255 do not
            ' need to show it again.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region

#End Region

#Region "共通処理(Sub)"
    '******************************************************************************
    '共通処理(Sub)
    '******************************************************************************
    ''' <summary>
    ''' 選択処理F5
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub
    ''' <summary>
    ''' 登録処理F6
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub
    ''' <summary>
    ''' 削除処理F8
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub
    ''' <summary>
    ''' クリア処理F9
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub
    ''' <summary>
    ''' 取消処理F10
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

    End Sub
    ''' <summary>
    ''' EXCEL出力処理F11 一覧印字
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        'FRM_COM01_001にも同じ名称のSubがあるため同じ名称とする
        'FRM_COM01_001のEXCEL出力処理(F11)を装飾するSub
        Dim strErrMsg As String = ""
        Try
            ' With an empty grid there is nothing to export; the message is shown by Finally.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            ' Log line uses the checked radio's caption and the current From/To textbox values; if
            ' no radio is checked, nothing is logged.
            Select Case True
                Case radJyu.Checked
                    FK01.FK01_WriteOpeLog("エクセル", "基準伝票： " & radJyu.Text & ", 伝票No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
                Case radUri.Checked
                    FK01.FK01_WriteOpeLog("エクセル", "基準伝票： " & radUri.Text & ", 伝票No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
                Case radHtu.Checked
                    FK01.FK01_WriteOpeLog("エクセル", "基準伝票： " & radHtu.Text & ", 伝票No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
                Case radSir.Checked
                    FK01.FK01_WriteOpeLog("エクセル", "基準伝票： " & radSir.Text & ", 伝票No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
            End Select
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '印字条件を作成
            '　デフォルトResetをして、Formの値に応じて印字条件を作成する。
            m_prtJoken.Length = 0

            '出力形式が「一覧印字」の場合を追記
            Select Case MDL_LU54_Main.m_Joken.Tyohyo
                ' Heading text follows MDL_LU54_Main.m_Joken.Tyohyo, not the radio buttons. Each
                ' case appends a number-range line and a date-range line, with the dates passed
                ' through Com06_DayFmt. Any other Tyohyo value leaves the condition text empty
                ' after the reset.
                Case MDL_LU54_001.TaisyoSyu.Jyu
                    m_prtJoken.AppendLine("受注No: " & MDL_LU54_Main.m_Joken.DenNoFr & "～" & MDL_LU54_Main.m_Joken.DenNoTo & " ")
                    m_prtJoken.AppendLine("受注日: " & Com06.Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdTo) & " ")
                Case MDL_LU54_001.TaisyoSyu.Htu
                    m_prtJoken.AppendLine("発注No: " & MDL_LU54_Main.m_Joken.DenNoFr & "～" & MDL_LU54_Main.m_Joken.DenNoTo & " ")
                    m_prtJoken.AppendLine("発注日: " & Com06.Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdTo) & " ")
                Case MDL_LU54_001.TaisyoSyu.Uri
                    m_prtJoken.AppendLine("売上No: " & MDL_LU54_Main.m_Joken.DenNoFr & "～" & MDL_LU54_Main.m_Joken.DenNoTo & " ")
                    m_prtJoken.AppendLine("売上日: " & Com06.Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdTo) & " ")
                Case MDL_LU54_001.TaisyoSyu.Sir
                    m_prtJoken.AppendLine("仕入No: " & MDL_LU54_Main.m_Joken.DenNoFr & "～" & MDL_LU54_Main.m_Joken.DenNoTo & " ")
                    m_prtJoken.AppendLine("仕入日: " & Com06.Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU54_Main.m_Joken.DenYmdTo) & " ")
            End Select
            ' Receives this form, the sheet-name constant, the grid and the condition text built
            ' above; any text it leaves in strErrMsg is shown in Finally.
            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM_MEI, spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception

            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame
            stkFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stkFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        stkFrame.GetMethod.Name

        Finally
            '処理中画面を閉じる
            Try
                ' If a processing window exists, FK01_FncToTopGamen is called with this form's
                ' handle, then the window is closed and its reference cleared. The inner Try has
                ' an empty Catch, so a failure here still lets the form be re-enabled below.
                If MDL_LU54_Main.m_frmSyori IsNot Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    MDL_LU54_Main.m_frmSyori.Close()
                    MDL_LU54_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Same restore as the launch handler, run on every exit path, including the empty-grid
            ' Exit Sub.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "部品イベント(Sub)"
    '******************************************************************************
    '部品イベント(Sub)
    '******************************************************************************
    Private Sub txtDenYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmdFr.Validated
        With txtDenYmdFr
            With txtDenYmdTo
                ' Trimmed texts are compared as strings. Whenever To sorts before From, To is
                ' replaced with From, so the range is never left reversed after leaving From.
                If Trim(.Text) < Trim(txtDenYmdFr.Text) Then
                    .Text = txtDenYmdFr.Text
                End If
            End With
        End With
    End Sub

    ''' <summary>
    ''' 伝票No部品イベント(DropDownOpening)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNoFr.DropDownOpening, txtDenNoTo.DropDownOpening
        '部品標準の参照を表示しないようにするため、ここでキャンセル処理を行う
        e.Cancel = True
        ' KeyDownイベントを呼び出す
        Call txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' 伝票No Form部品イベント(KeyDown)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDenNoFr.KeyDown, txtDenNoTo.KeyDown
        Dim strErrMsg As String = ""
        Dim ctlSender As Ctl_GcColorText
        Try
            ' The handler is shared by the From and To boxes, and the sender decides which box
            ' receives the selected number. DropDownOpening also routes here with a synthetic F4
            ' key.
            ctlSender = sender
            ' Read-only boxes never open a lookup.
            If ctlSender.ReadOnly Then Exit Sub

            ' The checked radio chooses the lookup type. Only Space and F4 act; every other key
            ' passes through unchanged.
            Select Case True
                Case radJyu.Checked
                    Dim listTyp As New List(Of FK03Jyu.gtypFK03Jyu)
                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            '参照に表示時は、KeyDownキャンセル
                            e.Handled = True

                            ' EndSansyo is called before each ShowSansyo of the same lookup.
                            FK03Jyu.EndSansyo()

                            ' A return of 0 means a selection was made, and only the first entry
                            ' of listTyp is copied into the box.
                            If FK03Jyu.ShowSansyo(Me, listTyp, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse) = 0 Then
                                ctlSender.Text = listTyp.Item(0).JYU_NO
                            End If
                    End Select
                Case radHtu.Checked
                    Dim listTyp As New List(Of FK03Htu.HtuRecord)
                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            '参照に表示時は、KeyDownキャンセル
                            e.Handled = True

                            FK03Htu.EndSansyo()

                            ' Same flow for this type, copying HTU_NO from the first selected
                            ' entry.
                            If FK03Htu.ShowSansyo(Me, listTyp, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse) = 0 Then
                                ctlSender.Text = listTyp.Item(0).HTU_NO
                            End If
                    End Select
                Case radUri.Checked
                    Dim listTyp As New List(Of FK03Uri.gtypFK03Uri)
                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            '参照に表示時は、KeyDownキャンセル
                            e.Handled = True

                            FK03Uri.EndSansyo()

                            ' DEN_NO is converted with CStr before assignment, as in the next
                            ' case.
                            If FK03Uri.ShowSansyo(Me, listTyp, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse) = 0 Then
                                ctlSender.Text = CStr(listTyp.Item(0).DEN_NO)
                            End If
                    End Select
                Case radSir.Checked
                    Dim listTyp As New List(Of FK03Sir.gtypFK03Sir)
                    Select Case e.KeyCode
                        Case Keys.Space, Keys.F4
                            '参照に表示時は、KeyDownキャンセル
                            e.Handled = True

                            FK03Sir.EndSansyo()

                            ' This lookup takes two extra leading arguments (-1 and 0) compared
                            ' with the other three types.
                            If FK03Sir.ShowSansyo(Me, listTyp, -1, 0, FK03Sir.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse) = 0 Then
                                ctlSender.Text = CStr(listTyp.Item(0).DEN_NO)
                            End If
                    End Select
            End Select

            ' Leaving here still runs Finally, which shows nothing because strErrMsg is empty.
            Exit Sub

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame
            stkFrame = stkTrace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stkFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        stkFrame.GetMethod.Name
        Finally
            ' Shows only exceptions raised while opening a lookup or copying its result.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '******************************************************************************
    '部品イベント(Sub)
    '******************************************************************************
    ''' <summary>
    ''' Form部品イベント(Validated)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNoFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenNoFr.Validated
        ' Trims first so padding starts from the bare digits.
        txtDenNoFr.Text = Trim(txtDenNoFr.Text)
        If radJyu.Checked Or radHtu.Checked Then
            ' The alignment "{0, 9}" right-pads to width 9; "123" becomes six spaces followed by
            ' "123". Padding is applied only when radJyu or radHtu is checked.
            txtDenNoFr.Text = String.Format("{0, " & CStr(9) & "}", txtDenNoFr.Text)
        ElseIf radHtu.Checked Then
            txtDenNoFr.Text = String.Format("{0, " & CStr(9) & "}", txtDenNoFr.Text)
        End If

        ' String comparison. With both boxes padded to the same width, digit strings compare in
        ' numeric order, because a space sorts before any digit: "      123" comes before "
        ' 1000". To is raised to From when it sorts lower.
        If txtDenNoTo.Text < txtDenNoFr.Text Then
            txtDenNoTo.Text = txtDenNoFr.Text
        End If
    End Sub

    '******************************************************************************
    '部品イベント(Sub)
    '******************************************************************************
    ''' <summary>
    ''' Form部品イベント(Validated)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenNoTo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenNoTo.Validated
        ' Pads To the same way but does not adjust From.
        txtDenNoTo.Text = Trim(txtDenNoTo.Text)

        If radJyu.Checked Or radHtu.Checked Then
            txtDenNoTo.Text = String.Format("{0, " & CStr(9) & "}", txtDenNoTo.Text)
        ElseIf radHtu.Checked Then
            txtDenNoTo.Text = String.Format("{0, " & CStr(9) & "}", txtDenNoTo.Text)
        End If
    End Sub
#End Region

#Region "共通データアクセス(Function)"
    '******************************************************************************
    '共通データアクセス(Function)
    '******************************************************************************
    '---------------------------------------------------------------------------
    ' 機能：　起動時設定ファイル読込
    ' 備考：　
    '---------------------------------------------------------------------------
    Private Function ReadIni() As Integer

        ' strIniKeyDt is reused as the output buffer for every key read below.
        Dim strErrMsg As String = ""
        Dim strIniKeyDt As String = ""
        ' Stays -255 unless every step completes; it becomes 0 only at the end.
        ReadIni = -255
        Try
            '***********************************************************************
            'ＩＮＩファイルからカレントコードをセットする。
            '***********************************************************************
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Kijun", strIniKeyDt) = 0 Then
                Select Case strIniKeyDt
                    Case "Jyu"
                        radJyu.Checked = True
                    Case "Uri"
                        radUri.Checked = True
                    Case "Htu"
                        radHtu.Checked = True
                    Case "Sir"
                        radSir.Checked = True
                End Select
            Else
                radJyu.Checked = True
            End If

            ' Each checkbox is checked only when the read succeeds and the value is exactly "1"; a
            ' missing key, a failed read or any other value clears it.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "RelayJyu", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkJyu.Checked = True Else chkJyu.Checked = False
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "RelayUri", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkUri.Checked = True Else chkUri.Checked = False
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "RelayHtu", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkHtu.Checked = True Else chkHtu.Checked = False
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "RelaySir", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkSir.Checked = True Else chkSir.Checked = False
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "RelayPrd", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkPrd.Checked = True Else chkPrd.Checked = False
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_HdTokSir", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkHyoji_HdTokSir.Checked = True Else chkHyoji_HdTokSir.Checked = False

            ' Same rule for the display options for item name, line number and lot number.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_HinNm", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkHyoji_HinNm.Checked = True Else chkHyoji_HinNm.Checked = False
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_LineNo", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkHyoji_LineNo.Checked = True Else chkHyoji_LineNo.Checked = False
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_LotNo", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkHyoji_LotNo.Checked = True Else chkHyoji_LotNo.Checked = False

            ' Same rule for the quantity and unit-price/amount display options.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_Sur", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkHyoji_Sur.Checked = True Else chkHyoji_Sur.Checked = False
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Hyoji_TankaKin", strIniKeyDt) = 0 AndAlso strIniKeyDt = "1" Then chkHyoji_TankaKin.Checked = True Else chkHyoji_TankaKin.Checked = False

            ' Reached only when every read above completed without an exception.
            ReadIni = 0
            Exit Try

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame
            stkFrame = stkTrace.GetFrame(0)
            ' Built like the other handlers' messages, from the exception text plus the current
            ' method's type and name; Finally shows it and the function returns -255.
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        stkFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        stkFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

End Class
