' Builds a report from an Excel design template using a base date, an office and one of three
' budget kinds, then previews or prints it (F10) or saves it as an .xlsx file and opens it (F11).
' Load registers the program as active and calls SubChangeMode, which either shows the input panel
' with only F10 and F11 enabled, or hides the panel and disables F5–F11 after a load error. Both
' output keys run SetNengetu and write an operation log before calling PrintCommon, which sets the
' budget condition, opens the progress form held in m_frmSyori and calls PrintData. The finished
' sheet is then handed to FRM_COM01_Preview. m_frmSyori is shared state: PrintCommon closes it
' only on success, so each caller's Finally closes it after a failure. Closing writes the window
' geometry, the preview flag and the last printer to the program's ini file.
Partial Public Class FiscalPeriodForm
    Inherits FRM_COM01_001

#Region "定数"
#End Region

#Region "変数"
#End Region

#Region "コントロール"
#End Region

#Region "画面Load"
    ''' <summary>
    ''' Form_Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>フォームロード</remarks>
    Private Sub FRM_LU61_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any text left in this variable when the Finally runs is shown to the user and switches
        ' the screen to the error layout, so an empty string means the load succeeded.
        Dim strErrMsg As String = ""
        Try
            'アクティブなプログラムに設定
            If FK01_UpdateActivePG(gstrPgID, Handle, strErrMsg) < 0 Then
                ' If registering as the active program fails, the Finally block still runs and
                ' shows strErrMsg, if it was filled, before the error layout is applied.
                Exit Sub
            End If

            '初期表示
            SetShortcuts(Me, GcShortcut1, Nothing, True)
            '画面入力パラメータがある場合
            If gstrAddParam.Length = 5 Then
                ' When exactly five startup parameters are passed, the fourth (index 3) is used as
                ' the base date; both branches then apply the same Init layout.
                txtKikan.Text = gstrAddParam(3)
                Call SubChangeMode(MyMode.Init)
            Else
                '通常の画面起動の場合
                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            ' A StackTrace created here has the current handler as frame 0, so the message names
            ' this form's type and the event method, not the method that threw.
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                                    & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr hides pnl1 and disables every function key from F5 to F11, leaving the
                ' screen unusable after a failed start.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
#End Region

#Region "画面Close時"
    Private Sub FRM_LU61_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The exit log is written before the ini updates below, so it is recorded even if one of
        ' them throws.
        FK01_WriteOpeLog("終了", "")

        'ウインドウ状態を保存
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(WindowState, String))
        'フォーム幅
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Width, String))
        'フォーム高さ
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Height, String))
        'フォーム上
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Top, String))
        'フォーム左
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Left, String))


        ' The preview flag is stored as "1" or "0" rather than as a Boolean string.
        If chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'プリンタ
        If cboPrinter.SelectedItem IsNot Nothing Then
            ' The printer name is saved only when an item is selected, so an empty combo keeps the
            ' previously stored name.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
        End If

        ' WriteIni runs after the per-form keys above have been set.
        Call WriteIni()

    End Sub
#End Region

#Region "キーダウン"
    Private Sub FRM_LU61_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' While a custom control's dropdown is open, Enter is left to that control so it can pick
        ' an item instead of moving focus; a disabled form (set during output) ignores keys.
        If Me.ActiveControl Is Nothing OrElse GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        ' Enter on any of the four listed inputs moves focus to the next tab stop, wrapping to the
        ' first, and marks the key handled. Enter on other controls is left alone.
        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "chkPreview"
                        e.Handled = True
                        Me.SelectNextControl(chkPreview, True, True, True, True)
                    Case "txtKikan"
                        e.Handled = True
                        Me.SelectNextControl(txtKikan, True, True, True, True)
                    Case "cboTokJigyou"
                        e.Handled = True
                        Me.SelectNextControl(cboTokJigyou, True, True, True, True)
                    Case "cboPrinter"
                        e.Handled = True
                        Me.SelectNextControl(cboPrinter, True, True, True, True)
                End Select
        End Select
    End Sub
#End Region

#Region "ドロップダウン判定"
    ''' <summary>
    ''' Returns True only when sender is one of the four custom input types and its dropdown is
    ''' open. Any other control returns False.
    ''' </summary>
    Private Function GetCustomControlIsDroppedDown(ByVal sender As System.Object) As Boolean
        Dim ReturnFlg As Boolean = False

        'カスタムコントロールの場合
        Select Case sender.GetType.Name

            '文字列
            Case "Ctl_GcColorText"
                ' Types are matched by their runtime name string, so a class derived from one of
                ' these types, which has a different name, falls through and returns False.
                If DirectCast(sender, Ctl_GcColorText).DroppedDown = True Then
                    ReturnFlg = True
                End If

                '日付
            Case "Ctl_GcColorDate"
                If DirectCast(sender, Ctl_GcColorDate).DroppedDown = True Then
                    ReturnFlg = True
                End If

                '数値
            Case "Ctl_GcColorNum"
                If DirectCast(sender, Ctl_GcColorNum).DroppedDown = True Then
                    ReturnFlg = True
                End If
                'コンボボックス
            Case "Ctl_GcColorCombo"
                If DirectCast(sender, Ctl_GcColorCombo).DroppedDown = True Then
                    ReturnFlg = True
                End If
        End Select

        Return ReturnFlg
    End Function
#End Region

#Region "エラーチェック"
    ''' <summary>
    ''' Returns 0 when the base date has text and -255 when it is blank. In the blank case focus
    ''' moves to txtKikan and a message is shown.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            ' Trim makes an entry made up only of spaces count as blank.
            If Trim(txtKikan.Text) = "" Then
                Me.ActiveControl = txtKikan
                strMsg = "基準年月日を指定してください"
            Else
                intRtn = 0
                ' Exit Try jumps to the Finally block with strMsg still empty, so no message is
                ' shown on success.
                Exit Try
            End If
            ' The form is re-enabled and the cursor reset before the message, so the user can
            ' correct the field even if a caller had disabled the form.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clearing the message stops the Finally block from showing it a second time.
            strMsg = ""

        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                                        & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

        Return intRtn
    End Function
#End Region

#Region "画面項目制御"
    ''' <summary>
    ''' 画面項目制御
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' A non-empty value after the Select, whether from an unknown mode or an exception, is
        ' reported in the Finally block.
        Dim strErrMsg As String = ""    'エラーメッセージ

        Try
            'モードによって表示項目と表示内容、使用可／不可項目を制御する
            Select Case PI_Mode
                '初期状態(エラー）
                Case MyMode.InitErr
                    ' After a load error the input panel is hidden and all function keys from F5
                    ' to F11 are set out of use.
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    '初期状態(正常）
                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' In the normal layout F10 (preview/print) and F11 (Excel) are the only
                    ' function keys made usable; F5 to F9 have empty handlers and stay out of use.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                Case Else
                    ' An unknown mode shows this message, but m_mode is still set to the passed
                    ' value below.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                 "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            '現在のモードを設定
            m_mode = PI_Mode
        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                                & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub
#End Region

#Region "基準年月日KeyDown"
    ''' <summary>
    ''' 基準年月日KeyDown
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKikan.KeyDown


        ' When the date control's dropdown is open, Enter is left to the dropdown.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                ' Both branches move focus forward with wrap-around. The Else branch starts from
                ' the sender when the active control is not txtKikan.
                Select Case Me.ActiveControl.Name
                    Case "txtKikan"
                        e.Handled = True
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case Else
                        e.Handled = True
                        Me.SelectNextControl(DirectCast(sender, Windows.Forms.Control), True, True, True, True)
                End Select
        End Select
    End Sub
#End Region

#Region "起動PG更新"
    ''' <summary>
    ''' 起動PG更新
    ''' </summary>
    ''' <param name="PI_PgId">プログラムID</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>取得状態</returns>
    ''' <remarks></remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        ' Negative results from ExecuteAdapter mean a read failure, and Com01Err.Inv means no row
        ' was found. Either result is passed back to the caller.
        Dim enmRtn As Com01Def.Com01Err     '検索結果
        Dim strSQL As String            'SQL
        Dim dstRead As DataSet = Nothing    'データセット
        ' The function returns -255 on error, Com01Err.Inv when no matching row exists, and 0 when
        ' an active window handle row is found.
        Dim intRtn As Integer = -255    '戻り値

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed first, so an ID made up only of spaces is rejected by the check
            ' below.
            PI_PgId = Trim(PI_PgId)

            '起動PGテーブルからNOT FOUNDであればOK

            '入力チェック
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If


            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            ' Rows with a handle of 0 are excluded, so only a registered window for this program,
            ' terminal and company counts as a match.
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes are doubled before being placed in the literal; for example, an ID of
            ' A'B becomes 'A''B'.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '検索実行
            dstRead = New DataSet
            enmRtn = gcnnMain.ExecuteAdapter(strSQL, dstRead, "")
            If enmRtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf enmRtn = Com01Def.Com01Err.Inv Then
                intRtn = Com01Def.Com01Err.Inv  'データなし
                Exit Try
            End If

            '終了処理
            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                                    & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            ' Errors are shown here and also returned through PO_ErrMsg, so a caller that shows
            ' PO_ErrMsg again would display them twice.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function
#End Region

#Region "共通機能"

#Region "F5 クリア"
    ''' <summary>
    ''' F5 to F9 override the base handlers with empty bodies, so pressing those keys does nothing
    ''' on this screen.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub
#End Region

#Region "F6"
    Protected Overrides Sub SubF6Syori()

    End Sub
#End Region

#Region "F8"
    Protected Overrides Sub SubF8Syori()


    End Sub
#End Region

#Region "F9"
    Protected Overrides Sub SubF9Syori()

    End Sub
#End Region

#Region "F10プレビュー"
    ''' <summary>
    ''' F10プレビュー
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""                    'エラーメッセージ

        Try
            ' The form is disabled and the wait cursor set for the whole run; the Finally block
            ' restores both on every path.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


            '年月をセット
            If SetNengetu(strErrMsg) <> 0 Then Exit Try

            Dim strTaisyoYosan As String = ""

            ' Select Case True picks the first checked radio button. If none is checked, the log
            ' entry ends with an empty budget label.
            Select Case True
                Case radYosanToksk.Checked
                    strTaisyoYosan = "得意先予算"
                Case radYosanTanto.Checked
                    strTaisyoYosan = "担当者予算"
                Case radYosanHin.Checked
                    strTaisyoYosan = "商品予算"
            End Select
            FK01_WriteOpeLog("印刷", "基準年月日: " & txtKikan.Text & _
                                    ", 事業所コード: " & cboTokJigyou.Text & _
                                    ", " & strTaisyoYosan)

            'プレビュー時であってもプリンター指定される場合がある
            Dim blnRtn As Boolean = False
            Dim strWanPrint As String = ""
            Dim strSelPrinter As String = If(cboPrinter.SelectedItem Is Nothing, "", cboPrinter.SelectedItem.Text)
            Dim strPrinterNm As String = ""
            ' The check returns a usable printer name, or an empty string plus a fallback in
            ' strWanPrint. The fallback is used when the selected printer is not usable.
            strPrinterNm = Com02_CheckWanPrinter(strSelPrinter, strWanPrint, blnRtn)
            If strPrinterNm = "" Then
                strPrinterNm = strWanPrint
                ' Printing directly needs a printer, but a preview can open without one, so only
                ' the non-preview case is stopped.
                If chkPreview.Checked = False And strPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                        "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    ' Exit Sub inside Try still runs the Finally block, which restores the default
                    ' printer, closes any progress form and re-enables the form.
                    Exit Sub
                End If
            End If

            ' The chosen printer is made the default for this run because a print started from the
            ' preview window may also use the default; the Finally block restores
            ' gstrDefaultPrinterNm.
            FK01_SetDefaultPrinter(strPrinterNm)

            '印刷処理
            If PrintCommon(False, strErrMsg) < 0 Then Exit Try

            Dim frmOut As FRM_COM01_Preview
            frmOut = New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\概況書", strPrinterNm)
            ' The preview form receives the sheet that PrintCommon filled in XlsxReport1, so it
            ' must be created only after PrintCommon succeeds.
            frmOut.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            ' With preview checked the sheet is shown modally; without it, it is sent straight to
            ' the printer.
            If chkPreview.Checked Then
                frmOut.ShowDialog(Me)
            Else
                frmOut.PrintDirect()
            End If
            frmOut.Dispose()
            frmOut = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally

            'プレビュー時に印刷が行われる場合がある為、元に戻す
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' The progress form is still open only when PrintCommon stopped early; the form is
                ' brought back to the front before the progress form is closed. Errors while
                ' closing are ignored so the cleanup below still runs.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "エクセル"
    Protected Overrides Sub SubF11Syori()

        Dim strErrMsg As String = ""    'エラーメッセージ
        Dim strOutDirNm As String = ""  'iniファイル用ディレクトリ名
        Dim strDirNm As String = ""     '出力用ディレクトリ名
        Dim strFileNm As String = ""    '出力用ファイル名
        Dim strFNm As String = ""       '出力用フルパスファイル名


        Try
            '-----------------------------------------------
            'ディレクトリの設定

            strFNm = ""
            ' The last saved Excel path from the ini file supplies the starting folder. The file
            ' name is always reset to the fixed report name, so only the folder is reused.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strOutDirNm) = 0 And strOutDirNm <> "" Then
                strFNm = strOutDirNm
                Dim intSepRtn As Integer = Com05_PathSeparate(strFNm, strDirNm, strFileNm)
                strFileNm = "概況書.xlsx"
                ' If the stored path cannot be split into folder and file, the temporary folder is
                ' used instead.
                If intSepRtn < 0 Then
                    strDirNm = gstrMyTmpDirNm
                    strFileNm = "概況書.xlsx"
                End If
            Else
                strFNm = gstrMyTmpDirNm & "概況書.xlsx"
                strDirNm = gstrMyTmpDirNm
                strFileNm = "概況書.xlsx"
            End If


            ' A negative result (for example a cancelled dialog) returns before the form is
            ' disabled or any data is read.
            If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", strFileNm, strDirNm, strFNm, strErrMsg) < 0 Then
                Exit Sub
            End If

            '前回フォルダとして保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strFNm)
            '-----------------------------------------------

            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '年月をセット
            If SetNengetu(strErrMsg) <> 0 Then Exit Try

            Dim strTaisyoYosan As String = ""

            Select Case True
                Case radYosanToksk.Checked
                    strTaisyoYosan = "得意先予算"
                Case radYosanTanto.Checked
                    strTaisyoYosan = "担当者予算"
                Case radYosanHin.Checked
                    strTaisyoYosan = "商品予算"
            End Select
            FK01_WriteOpeLog("エクセル", "基準年月日: " & txtKikan.Text & _
                                    ", 事業所コード: " & cboTokJigyou.Text & _
                                    ", " & strTaisyoYosan)

            '印刷処理
            If PrintCommon(True, strErrMsg) < 0 Then Exit Try

            Dim frmOut As FRM_COM01_Preview
            frmOut = New FRM_COM01_Preview(C_XLS_SHEET_NM, strFNm, "")
            frmOut.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            ' The sheet is written to the path chosen in the dialog; no printer is passed because
            ' nothing is printed.
            frmOut.ExcelOutDirect()
            frmOut.Dispose()

            'フォームバック
            Dim strRtn As String = ""
            ' The form is brought back to the front before the saved workbook is opened with its
            ' associated program.
            FK01_FncToTopGamen(Handle, strRtn)
            COM08_OpenFile(strFNm)

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                            & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            Try
                ' The progress form is still open only when PrintCommon stopped early, and closing
                ' errors are swallowed so the form is always re-enabled.
                If m_frmSyori IsNot Nothing Then
                    'フォームバック
                    Dim strRtn As String = ""
                    FK01_FncToTopGamen(Handle, strRtn)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#End Region

#Region "印刷共通"
    ''' <summary>
    ''' 印刷データ作成・出力処理
    ''' </summary>
    ''' <param name="PI_ForExcel">Excelモードフラグ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Stays at -255 on any early exit or exception; errors are returned in PO_ErrMsg for the
        ' caller to show, since this function shows no message itself.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'デザインExcelのチェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The design workbook must exist in gstrXlsDirNm before any data is read; the
                ' message includes the full path that was checked.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '条件
            Select Case True
                ' The checked radio button sets the budget kind used by the data query. If none is
                ' checked, m_Joken keeps its earlier value.
                Case radYosanToksk.Checked
                    m_Joken.TaisyoYosan = BudgetQueries.enmTaisyoYosan.Toksk
                Case radYosanTanto.Checked
                    m_Joken.TaisyoYosan = BudgetQueries.enmTaisyoYosan.Tanto
                Case radYosanHin.Checked
                    m_Joken.TaisyoYosan = BudgetQueries.enmTaisyoYosan.Item
            End Select

            '---------------------------
            '進捗フォーム
            '---------------------------
            Dim astrFormMsg(1) As String
            astrFormMsg(0) = "データ取得中"
            astrFormMsg(1) = "データ出力中"
            ' The progress form is stored in the shared field so the caller's Finally can close it
            ' if PrintData fails or an exception leaves it open.
            m_frmSyori = New FRM_COM09_001(Me, True, astrFormMsg)
            ' The bar starts at 0; judging by the two messages, data retrieval comes first and
            ' output second.
            m_frmSyori.SetBarValue(1, 0, 0)

            'デザインExcelのページ行数を設定
            m_Design_PageRow = C_DSN_PAGEROW

            'データ取得
            If PrintData() < 0 Then
                ' On a PrintData failure the progress form is left open and intRtn stays -255; the
                ' calling F10 or F11 handler closes it.
                Exit Try
            End If

            '前の画面へ戻す
            FK01_FncToTopGamen(Handle, PO_ErrMsg)
            ' On success the form is brought back to the front and the progress form is closed and
            ' cleared here, so the callers' cleanup finds nothing to close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            'データ処理（成功）
            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString _
                                                    & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

        ' Returns 0 only when the template exists and PrintData returned a non-negative result.
        Return intRtn

    End Function

#End Region

End Class
