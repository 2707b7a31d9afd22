''' <summary>
''' Prints balance confirmation letters on A4 from an Excel design template through XlsxReport1, one
''' page per row of the fetched balance data. The constructor restores the window layout, the
''' preview flag, the saved conditions and the last printer from the program's ini file. FormClosing
''' writes these back after SetJoken has copied the screen into m_Joken. F10 runs the job:
''' FncErrCheck validates the input, a usable printer becomes the default, GetZanKakuninData fills
''' m_ds, and PrintDataA4 lays out the pages and then previews or prints them. The progress dialog
''' m_frmSyori is opened in GetZanKakuninData and closed in PrintDataA4 or in SubF10Syori's Finally,
''' which also puts the default printer back.
''' </summary>
Public Class BalanceConfirmForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Sheet name passed to Page.Start, so the template file must contain a sheet with exactly this
    ''' name.
    ''' </summary>
    Const C_XLS_SHEET_LU22 As String = "残高確認書_A4用紙"
    ''' <summary>
    ''' Number of design rows that make up one letter page; copied into m_Design_PageRow before each
    ''' print run and used by every Page.Repeat call.
    ''' </summary>
    Const C_DSN_LU22_PAGEROW As Integer = 57

    ''' <summary>
    ''' Set by SubChangeMode after its Select, so it takes the passed value even when that value is
    ''' rejected there.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Rebuilt on every print run (the old set is disposed first); SubF10Syori and PrintDataA4 both
    ''' read only Tables(0).
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Reset to 1 by SubF10Syori and raised by one in each KaiPage call, so after N data rows it
    ''' equals N.
    ''' </summary>
    Private m_outPageCount As Integer
    Private m_Design_PageRow As Integer
    ''' <summary>
    ''' Built in the constructor from gstrPgID and gstrPgNm, and looked up under gstrXlsDirNm both
    ''' for the existence check and for the report.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    '======================================
    '機能：New
    '
    '引数：
    '
    '戻値：
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Any exception in the block below fills strMsg, and the Finally turns a non-empty strMsg
        ' into a warning plus an Abort dialog result.
        Dim strMsg As String = ""
        Dim StrBuf As String = ""
        Try

            '画面タイトルを取得(ラベル値をもってくる)
            Me.Text = lblFrmTitle.Text

            'Form初期値
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", StrBuf) = 0 And StrBuf <> "" Then
                ' The saved value is compared with the enum converted by CStr, so it has to be
                ' stored the same way FormClosing writes Me.WindowState; a saved Minimized state
                ' leaves the size and position unrestored.
                If StrBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf StrBuf <> CStr(FormWindowState.Minimized) Then
                    ' Each size or position key is applied only when the read succeeds and is
                    ' non-empty, so a missing key keeps the designer value.
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", StrBuf) = 0 And StrBuf <> "" Then Me.Width = StrBuf
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", StrBuf) = 0 And StrBuf <> "" Then Me.Height = StrBuf
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", StrBuf) = 0 And StrBuf <> "" Then Me.Top = StrBuf
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", StrBuf) = 0 And StrBuf <> "" Then Me.Left = StrBuf
                End If
            End If
            ' Preview defaults to on; only an explicit "0" in the ini turns it off.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", StrBuf) = 0 And StrBuf = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'EXCEL-TEMPLATE名設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' m_Joken has to be initialized before ReadIni overwrites some of its fields and
            ' before the controls below are filled from it.
            m_Joken.Initialize()

            Call ReadIni()

            ' Default dates: shipping date is today, reply deadline is day 25 of the current month
            ' (a run in month YYYYMM gives YYYYMM25), and the period comes from Com06_99toDD
            ' applied to the current month plus "99".
            txtHasou.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtHenshin.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "25"
            txtKikan.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")


            ' Index 0 of the tax combo stands for genmZeiSansyutu.Gyou and any other index for
            ' Denpyo; SetJoken maps it back the same way.
            cboZeiSyutuHou.SelectedIndex = If(m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou, 0, 1)
            chkZanzero.Checked = m_Joken.Zanzero

            ' Both customer code boxes start empty, and CdCheck runs on the empty text so that
            ' their linked state is refreshed for blank input.
            SeqskCdFromBox.Text = ""
            SeqskCdFromBox.CdCheck()
            SeqskCdToBox.Text = ""
            SeqskCdToBox.CdCheck()

            ' The office combo is filled first, and the saved BusinessCode is then selected in it;
            ' FK04_GetComboSelectIndex receives -1 and 0 as its extra arguments here.
            FK04_SetCombo_Jigyou(True, strMsg, OfficeCombo)
            FK04_GetComboSelectIndex(OfficeCombo, m_Joken.BusinessCode, True, -1, 0)

            '→プリンタの印刷前回実行データを復元する start
            Dim strPrinterNM As String
            Dim strPrinterNM_Last As String
            Dim strPrinter_sitei As String

            strPrinterNM = ""
            strPrinterNM_Last = ""

            ' Only the last printer name is read from the ini; strPrinterNM stays empty for the
            ' rest of this method.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", StrBuf) = 0 And StrBuf <> "" Then
                strPrinterNM_Last = Trim(StrBuf)
            End If

            strPrinter_sitei = strPrinterNM_Last

            Dim strPrinter_Index As String
            Dim strPrinter() As String
            Dim i As Integer

            ' Checks the saved printer name; a non-empty result is used below as the key for
            ' selecting the combo item.
            strPrinter_Index = Com02_CheckWanPrinter(strPrinter_sitei, "", False)

            ' Every name returned is added with the same string as both text and key, so selection
            ' by printer name works.
            strPrinter = FK04_GetPrinter(strPrinterNM)

            For i = 0 To strPrinter.Length - 1
                cboPrinter.AddList(strPrinter(i), strPrinter(i))
            Next

            ' When the saved printer is not confirmed, selection falls back to strPrinterNM, which
            ' is empty here; if that matches nothing, the first listed printer is chosen.
            If strPrinter_Index <> "" Then
                FK04_GetComboSelectIndex(cboPrinter, strPrinter_Index, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(cboPrinter, strPrinterNM, True, 0, 1)

                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            '←プリンタの印刷前回実行データを復元する end


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class name and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Reports a failed construction to whoever shows the form, after the warning has
                ' been displayed.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '======================================
    '機能：フォームロード
    '
    '引数：(I) sender イベントの発生源
    '      (I) e イベント引数
    '
    '戻値：なし
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Private Sub FRM_LU22_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strMsg As String = ""

        Try
            ' A negative result leaves the form without calling SubChangeMode, so the panel and
            ' the function keys keep their designer state.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle(), strMsg) < 0 Then
                Exit Sub
            End If

            '機能ボタンの初期化を行う---------------------------------------------
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            'モードの初期化-------------------------------------------------------
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            ' Any exception while setting up the shortcuts or the mode switches the screen to
            ' InitErr, which hides the input panel and disables every function key.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub


    '======================================
    '機能：フォームクロース
    '
    '引数：(I) sender イベントの発生源
    '      (I) e イベント引数
    '
    '戻値：なし
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Private Sub FRM_LU22_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Dim strMsg As String = ""

        Try
            ' SetJoken must succeed first because WriteIni saves from m_Joken, not from the
            ' controls; on failure nothing is saved and the error is shown.
            If SetJoken(strMsg) < 0 Then Exit Sub

            '操作ログ出力
            FK01_WriteOpeLog("終了", "")

            '最後の画面状態をiniファイルに保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
            ' These layout values are what the constructor reads back on the next start.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            ' Stored as "1" or "0"; the constructor treats anything other than "0" as checked.
            If chkPreview.Checked Then Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1") Else Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")

            ' Writes the tax method, the zero-balance flag and the parent-child flag from m_Joken
            ' into the ini file.
            Call WriteIni()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '======================================
    '機能：キーイベント 
    '
    '引数：(I) sender イベントの発生源
    '      (I) e イベント引数
    '
    '戻値：なし
    '
    '機能：すべてのイベント前にくるイベント
    '
    '備考：
    '
    '======================================
    Private Sub FRM_LU22_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        '２層目コンボボックスがドロップ中なら何もしない
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        ' Both checks end the handler, and no key handling follows them.
        If Not Me.Enabled Then Exit Sub

    End Sub

    '======================================
    '機能：条件設定
    '
    '引数：(O) PO_ErrMsg エラーメッセージ
    '
    '戻値：
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure result; it stays in place when an exception skips Return 0.
        SetJoken = -255
        Try
            With m_Joken
                .Kikan = Trim(txtKikan.Text)
                .Hasou = Trim(txtHasou.Text)
                .Henshin = Trim(txtHenshin.Text)
                .FromSeqskCode = Trim(SeqskCdFromBox.Text)
                .ToSeqskCode = Trim(SeqskCdToBox.Text)
                ' If no office item is selected, this throws; the message goes back through
                ' PO_ErrMsg and the function returns -255.
                .BusinessCode = OfficeCombo.SelectedItem.Tag

                ' Inverse of the mapping in the constructor: index 0 gives Gyou and any other
                ' index gives Denpyo.
                If cboZeiSyutuHou.SelectedIndex = 0 Then
                    .ZeiSyutuHou = genmZeiSansyutu.Gyou
                Else
                    .ZeiSyutuHou = genmZeiSansyutu.Denpyo
                End If
                ' ParentChildSummary is not set here, so it keeps the value ReadIni loaded and
                ' WriteIni saves it back unchanged.
                .Zanzero = chkZanzero.Checked
            End With

            Return 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name
        End Try

    End Function

    '======================================
    '機能：単体エラーチェック(F10終了)
    '
    '引数：
    '
    '戻値：
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        ' Returns 0 only when every check passes; otherwise it returns -255 after a message has
        ' been shown.
        FncErrCheck = -255
        Try
            'エラーチェック----------------------------------------------------
            If Trim(txtKikan.Text) = "" Then
                Me.ActiveControl = txtKikan
                strMsg = "期間を指定してください"
            Else
                If Trim(txtHenshin.Text) = "" Then
                    Me.ActiveControl = txtHenshin
                    strMsg = "返信期日を選択してください"
                End If
                ' This check runs after the reply-date check and overwrites it, so with both dates
                ' empty the shipping-date message and focus win.
                If Trim(txtHasou.Text) = "" Then
                    Me.ActiveControl = txtHasou
                    strMsg = "発送日を選択してください"
                End If
                ' The range check runs only when both codes are given and compares them as
                ' strings, e.g. From "0002" and To "0001" is rejected; its message also replaces
                ' any date message.
                If Trim(SeqskCdFromBox.Text) <> "" And Trim(SeqskCdToBox.Text) <> "" AndAlso SeqskCdFromBox.Text > SeqskCdToBox.Text Then
                    Me.ActiveControl = SeqskCdFromBox
                    strMsg = "得意先の範囲指定が不正です"
                ElseIf strMsg = "" Then
                    Return 0
                End If
            End If

            ' SubF10Syori disabled the form and set the wait cursor, so both are undone before the
            ' message box.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Cleared so that the Finally does not show the same message a second time.
            strMsg = ""
            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    '======================================
    '機能：残高確認書データを取得する 
    '
    '引数：
    '
    '戻値：0正常 -1エラー
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Private Function GetZanKakuninData() As Integer

        Dim strMsg As String = ""

        ' Stays -255 on every early exit; only the final Return 0 reports success.
        GetZanKakuninData = -255

        '編集中画面
        m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
        ' The progress dialog is created before the Try and is not closed here on failure, so
        ' SubF10Syori's Finally has to close it.
        m_frmSyori.SetBarValue(1, 0, 0)

        Try

            ' Reloads m_Joken from the screen so the query uses the values the user just
            ' validated.
            If SetJoken(strMsg) < 0 Then Exit Function

            '自社マスタ取得
            If LoadCompany(strMsg) < 0 Then Exit Function

            '親子集約取得
            If m_ds IsNot Nothing Then
                ' The previous run's DataSet is disposed before a new one is created for
                ' GetZandaka_OYA to fill.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If GetZandaka_OYA(m_ds, strMsg) < 0 Then Exit Function

            ' Lets the progress dialog process its Cancel click before CancelClicked is read;
            ' cancellation is checked once, after the fetch.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                '処理が中止された場合
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function
    '======================================
    '機能：モードにそった色設定をする
    '
    '引数：(I) PI_Mode
    '       　
    '戻値：
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""

        Try
            '----------------------------------------
            '画面モード別、フォーカス画面制御を行う
            '----------------------------------------
            Select Case PI_Mode
                ' InitErr hides the whole input panel and sets every function key from F5 to F11
                ' to OutOfUse.
                Case MyMode.InitErr
                    '未初期化状態   --------------------------------------------
                    '全てのコントロールを使用不可にする------------------------
                    pnl1.Visible = False
                    '外部参照ボタン----------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    '一覧表示---------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    '詳細-------------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    '確定-------------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    '印刷-------------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    '行削除-----------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In Init only F10 (print) is usable; all the other keys are OutOfUse.
                Case MyMode.Init    '初期表示　 --------------------------------------------
                    pnl1.Visible = True
                    '外部参照ボタン----------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    '一覧表示---------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    '詳細-------------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    '確定-------------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    '印刷-------------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    '行削除-----------------------------------------------------
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case Else
                    ' An unknown mode is reported, but m_mode is still set to it below.
                    strMsg = "入力パラメータが不正です。" & ControlChars.CrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This override, and those for F6, F8, F9 and F11, stays empty; both modes keep these keys
    ''' OutOfUse.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()

        Dim strMsg As String = ""
        Dim WstrPrinterNM As String


        Try
            ' The form is disabled for the whole run; FncErrCheck and the Finally below enable it
            ' again.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '------------------------------------------------------
            '単体チェック
            '------------------------------------------------------
            If FncErrCheck() < 0 Then Exit Sub

            '操作ログ出力
            FK01_WriteOpeLog("終了", "")

            'デザインファイルが存在するか？
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If


            '→プリンタの印刷前回実行データを保存 start
            If cboPrinter.SelectedItem IsNot Nothing Then
                ' The chosen printer is saved before the run, so it is remembered even if printing
                ' fails later.
                Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            End If
            '←プリンタの印刷前回実行データを保存 end


            '使えるプリンタがあるか
            Dim strPrinter As String
            Dim strBiko As String
            Dim bolPreview As Boolean
            bolPreview = False
            strBiko = ""

            '→プリンタプルダウン依存 start
            WstrPrinterNM = If(cboPrinter.SelectedItem Is Nothing, "", cboPrinter.SelectedItem.Text)
            ' Returns the printer to use, or an empty string; strBiko is then tried as a second
            ' candidate.
            strPrinter = Com02_CheckWanPrinter(WstrPrinterNM, strBiko, bolPreview)
            '←プリンタプルダウン依存 end

            If strPrinter = "" Then
                strPrinter = strBiko
                ' Without any printer the run stops only when preview is off; with preview on it
                ' continues with an empty printer name.
                If chkPreview.Checked = False And strPrinter = "" Then
                    '使えるプリンタなしエラー メッセージ
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                    "プリンタを設定してください", "残高確認書", MessageBoxButtons.OK)
                    Exit Sub
                End If

            End If

            '使えるプリンタを設定
            FK01_SetDefaultPrinter(strPrinter)

            'データ取得
            If GetZanKakuninData() < 0 Then Exit Sub

            ' Assumes GetZandaka_OYA put at least one table into m_ds; zero rows ends the run with
            ' a message.
            If m_ds.Tables(0).Rows.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            '出力ページ数初期化
            m_outPageCount = 1
            ' These must be set before PrintDataA4, because KaiPage reads m_Design_PageRow and
            ' raises m_outPageCount.
            m_Design_PageRow = C_DSN_LU22_PAGEROW

            ' The result is not checked; PrintDataA4 reports its own errors and cancellation.
            PrintDataA4(strPrinter)


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name

        Finally
            'デフォルトプリンタをもとの設定に戻す
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            '編集中ダイアログを閉じる
            Try
                ' Closes the progress dialog when an earlier step failed or was cancelled; on
                ' success PrintDataA4 has already closed it and set it to Nothing.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Empty override; F11 stays OutOfUse in both modes.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

    End Sub

    '======================================
    '機能：印字
    '
    '引数：PI_PrinterNm 使用するプリンタNM
    '
    '戻値：0正常 -1エラー  99処理中止
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Private Function PrintDataA4(ByVal PI_PrinterNm As String) As Integer

        Dim strMsg As String = ""

        PrintDataA4 = -255
        ' The staff lookup for gstrInpMan has to return 0, otherwise the function exits with -255
        ' before any report work and without a message here.
        If FK02.FK02_Search_Tanto(gstrInpMan, False, FK02.FK02Siyokbn.SiyoAll, "", "") <> 0 Then Exit Function

        Try

            Dim m_dt As DataTable
            m_dt = m_ds.Tables(0)

            With XlsxReport1

                '編集中ダイアログに進捗件数を設定
                m_frmSyori.SetBarValue(m_dt.Rows.Count, 0, 0)

                'ファイル名を設定します。
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                'レポート処理開始
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "残高確認書")
                'エクセルファイルを開く
                .Report.File()
                ' ページ作成開始
                .Page.Start(C_XLS_SHEET_LU22, "1")
                'リピート開始
                .Page.Repeat(1, m_Design_PageRow)


                Dim i As Integer
                For i = 0 To m_dt.Rows.Count - 1
                    ' Each row gets its own page: the first row uses the page started above, and
                    ' every later row first calls KaiPage, so 3 rows make 3 pages.
                    If i <> 0 Then KaiPage()

                    ' Cells are addressed by their placeholder names in the template, so renaming
                    ' a placeholder there breaks the matching line.
                    .Cell("**得意先_郵便番号1").Value = "〒" & CStr(m_dt.Rows(i).Item("POST_NO"))
                    .Cell("**得意先_住所１").Value = m_dt.Rows(i).Item("ADR1")
                    .Cell("**得意先_住所２").Value = m_dt.Rows(i).Item("ADR2")
                    .Cell("**得意先_名称１").Value = m_dt.Rows(i).Item("TOKSK_NM1")
                    .Cell("**得意先_名称２").Value = m_dt.Rows(i).Item("TOKSK_NM2")
                    .Cell("**得意先_敬称").Value = m_dt.Rows(i).Item("KEISYO_NM")
                    .Cell("**請求先_コード").Value = m_dt.Rows(i).Item("SEQSK_CD")
                    .Cell("**得意先_残高").Value = m_dt.Rows(i).Item("END_ZAN")

                    ' Company fields come from gusrKaiSya and are the same on every page.
                    .Cell("**自社_郵便番号").Value = "〒" & gusrKaiSya.POST_NO
                    .Cell("**自社_住所").Value = gusrKaiSya.ADR1 & gusrKaiSya.ADR2
                    .Cell("**自社_名称").Value = gusrKaiSya.KAISYA_NM
                    .Cell("**自社_略名称").Value = gusrKaiSya.KAISYA_RM
                    .Cell("**自社_TEL").Value = gusrKaiSya.TELNO
                    .Cell("**自社_FAX").Value = "ＦＡＸ番号：" & gusrKaiSya.FAXNO

                    '期間編集
                    .Cell("**期間").Value = Com06_DayFmt(m_Joken.Kikan) & " 現在の残高をご記入願います。"
                    .Cell("**返信期日").Value = "返信期日：" & Com06_DayFmt(m_Joken.Henshin)
                    .Cell("**発送日").Value = Com06_DayFmt(m_Joken.Hasou)

                    Call m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    ' The Cancel button is checked after every row; leaving here still runs the
                    ' Finally, which ends the report, shows the message and leaves -255 as the
                    ' result.
                    If m_frmSyori.CancelClicked = True Then
                        '処理が中止された場合
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next i


                ' ページ終了
                .Page.End()
                .Report.End()

                '編集中ダイアログを閉じる
                Call FK01_FncToTopGamen(Me.Handle, strMsg)
                m_frmSyori.Close()
                m_frmSyori = Nothing

                'プレビュー します
                Dim frmPreview As FRM_COM01_Preview
                ' The preview form gets the title, a path under gstrMyTmpDirNm and the printer
                ' chosen in SubF10Syori.
                frmPreview = New FRM_COM01_Preview("残高確認書", gstrMyTmpDirNm & "\残高確認書", PI_PrinterNm)
                frmPreview.SetDocument(XlsxReport1.GetDocument("残高確認書"))

                ' Preview checked shows the pages modally; otherwise they go straight to the
                ' printer.
                If chkPreview.Checked Then
                    frmPreview.ShowDialog(Me)
                Else
                    frmPreview.PrintDirect()
                End If
                frmPreview.Dispose()
                frmPreview = Nothing

            End With
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name
        Finally
            Try
                ' Runs on every exit path; on the normal path the page and report are already
                ' ended, and any exception from ending them again is swallowed.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

    '======================================
    '機能：改ページする関数
    '
    '引数：
    '
    '戻値：なし
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Private Function KaiPage() As Boolean
        With XlsxReport1
            ' Closes the current page and opens a new one, then repeats the design block on it; it
            ' may only be called between Page.Start and Page.End.
            .Page.Next(True)
            .Page.Repeat(1, m_Design_PageRow)
            m_outPageCount += 1
        End With
    End Function

    '======================================
    '機能：帳票フレームワークのエラーイベント
    '
    '引数：(I) sender   イベント発生オブジェクト
    '      (I) e        イベント発生時引数
    '
    '戻値：なし
    '
    '機能：帳票で問題が発生した場合、ここに飛んできます
    '
    '備考：
    '
    '======================================
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' All report errors are handed to the shared Com02_JudgeVBReportError together with the
        ' report object.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    '======================================
    '機能：得意先コード指定時チェック
    '
    '引数：sender イベント発生オブジェクト
    '      e イベント引数
    '
    '戻値：なし
    '
    '機能：
    '
    '備考：
    '
    '======================================
    Private Sub txtTokskCdFr_Validated(sender As Object, e As EventArgs) Handles SeqskCdFromBox.Validated

        '得意先TOのほうが小さければ開始 = 終了 とする
        If SeqskCdToBox.Text < SeqskCdFromBox.Text Then
            ' The codes are compared as strings, and an empty To is smaller than any non-empty
            ' From, so leaving From at "A100" with To blank sets To to "A100"; an empty From
            ' changes nothing.
            SeqskCdToBox.Text = SeqskCdFromBox.Text
            ' The name label is copied too, so it stays consistent with the copied code.
            SeqskNameToLabel.Text = SeqskNameFromLabel.Text
        End If

    End Sub

#Region "モード"

    '全体で処理しているモードフラグ
    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr is 0 and Init is 1; SubChangeMode rejects any other value.
        ''' </summary>
        InitErr = 0     '未初期化状態
        Init            '初期表示
    End Enum

#End Region

#Region "続行データファイル取り扱い処理"

    '======================================
    '機能：このプログラムのために必要なiniファイルの読込み
    '
    '引数：
    '
    '戻値：０：成功　－１：失敗
    '
    '機能：
    '
    '備考：
    '       
    '======================================
    Private Function ReadIni() As Integer
        Dim strMsg As String = ""
        Dim strBuf As String = ""
        ' Stays -255 when an exception stops the reads part way.
        ReadIni = -255

        Try

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", strBuf) = 0 Then
                ' CInt throws on text that is not numeric, including an empty value; the catch
                ' then shows a message and the two flags below are left at their initialized
                ' values.
                m_Joken.ZeiSyutuHou = CInt(strBuf)
            End If
            ' Only "1" turns the flag on, so a missing or unreadable key gives False.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Zanzero", strBuf) = 0 And strBuf = "1" Then
                m_Joken.Zanzero = True
            Else
                m_Joken.Zanzero = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "OyakoSyuyaku", strBuf) = 0 And strBuf = "1" Then
                m_Joken.ParentChildSummary = True
            Else
                m_Joken.ParentChildSummary = False
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    '======================================
    '機能：このプログラムのために必要なiniファイルの書込み
    '
    '引数：
    '
    '戻値：０：成功　－１：失敗
    '
    '機能：
    '
    '備考：
    '       
    '======================================
    Private Function WriteIni() As Integer
        Dim strMsg As String = ""
        WriteIni = -255

        Try
            ' Every value comes from m_Joken, so SetJoken has to run first, as it does in
            ' FormClosing.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", m_Joken.ZeiSyutuHou)
            If m_Joken.Zanzero = True Then Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Zanzero", "1") Else Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Zanzero", "0")
            ' ParentChildSummary is written back exactly as ReadIni loaded it, since nothing in
            ' this form changes it.
            If m_Joken.ParentChildSummary = True Then Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Oyakosyuyaku", "1") Else Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Oyakosyuyaku", "0")

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() + ControlChars.CrLf + ControlChars.CrLf + st.GetMethod.ReflectedType.ToString + ControlChars.CrLf + st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "残高確認書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

#End Region



End Class
