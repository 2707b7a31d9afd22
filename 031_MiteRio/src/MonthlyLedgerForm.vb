' Builds a monthly ledger for a range of billing or payment codes and shows, prints or exports it.
' For each code the ledger has an opening-balance row, one row per month of the period, and a code
' total row, with a grand total row at the end. A search runs in this order: btnSearch_Click
' checks the inputs with FncErrCheck, GetData loads three DataSets, and MakeMyData calls
' SetData_FromRendo to build one table in m_ds, which ShowData copies into spdMain. SubF10Syori
' and SubF11Syori then print that table through XlsxReport1 or export the grid, while
' double-clicking a month row starts the matching ledger program. Search conditions live in
' m_Joken and persist through the ini file across sessions, and the progress dialog m_frmSyori is
' shared by each stage of a run.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win
Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport

''' <summary>
''' 月次元帳画面
''' </summary>
''' <remarks>
''' Action:ｿｰｽ整理        2003/08/07     ．
''' </remarks>
Public Class MonthlyLedgerForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' フォームを初期化します
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' ErrMsg carries any failure to the Finally block, which shows it and sets DialogResult to
        ' Abort; steps that exit early without filling it leave the form open with no message.
        Dim ErrMsg As String = ""
        Dim strIniReadBuff As String = ""

        ' Receives the FROM_YMD and TO_YMD that become the default period when FK01_GetHanbInfo
        ' succeeds further down.
        Dim typHanbInfo As New FK01.gtypHanbInfo

        Dim KessanYmd As String = ""
        Dim MsgStr As String = ""

        Try
            ' The window caption is copied from the title label, so the two always read the same.
            Me.Text = lblFrmTitle.Text

            ' pnl1 stays hidden until SubChangeMode(Init) runs from Load; if Load fails, InitErr
            ' keeps it hidden so the conditions cannot be used.
            pnl1.Visible = False
            '初期表示はSPREADを表示
            pnl1.Dock = DockStyle.Fill

            'ウィンドウ状態を設定
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strIniReadBuff) = 0 And strIniReadBuff <> "" Then
                '読み込めた場合
                If strIniReadBuff = CStr(FormWindowState.Maximized) Then
                    '最大化
                    Me.WindowState = FormWindowState.Maximized
                Else
                    '最小化以外の時のみフォームサイズと位置を復元する
                    If strIniReadBuff <> CStr(FormWindowState.Minimized) Then
                        ' Reached only when the saved state is neither maximized nor minimized.
                        ' Each dimension is applied only when its key gives a zero return and a
                        ' non-empty text, and the text is converted implicitly to an integer. A
                        ' form closed while minimized therefore reopens at its designer size.
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniReadBuff) = 0 And strIniReadBuff <> "" Then
                            Me.Width = strIniReadBuff
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniReadBuff) = 0 And strIniReadBuff <> "" Then
                            Me.Height = strIniReadBuff
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniReadBuff) = 0 And strIniReadBuff <> "" Then
                            Me.Top = strIniReadBuff
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniReadBuff) = 0 And strIniReadBuff <> "" Then
                            Me.Left = strIniReadBuff
                        End If
                    End If
                End If
            End If

            'プレビューあり
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strIniReadBuff) = 0 And strIniReadBuff = "0" Then
                ' Only a stored "0" turns preview off. A missing key, a failed read or any other
                ' value falls to the Else branch and keeps preview on, which matches FormClosing
                ' writing either "1" or "0".
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' Template name built from the program ID and name; PrintCommon looks for this file in
            ' the xls directory and refuses to print if it is absent.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' m_Joken must be reset before ReadIni, because ReadIni overwrites only the fields it
            ' finds settings for; reversing the order would wipe the loaded settings.
            Call m_Joken.Initialize()

            Call ReadIni()

            ' WinForms docks controls from the back of the z-order forward, so sending these three
            ' panels back makes them take their edges first and leaves the remaining space to
            ' spdMain's Fill dock.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The grid stays hidden until a search succeeds and SubChangeMode(Hyoji) shows it; a
            ' failed search leaves it hidden.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message, so ErrMsg stays empty here and the form is not
            ' aborted; the remaining setup, including default dates and combos, is skipped.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If
            ' The permission level for the sales ledger program is stored in m_nKyokaKbn_UriDai;
            ' any error text FK01_GetKengen leaves in ErrMsg is shown by the Finally block.
            If FK01.FK01_GetKengen(C_URIDAI_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriDai, ErrMsg) <> 0 Then
                Exit Sub
            End If
            ' Full path of the sales ledger executable, later used by spdMain_CellDoubleClick to
            ' start it with Process.Start.
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIDAI_EXENAME, m_exePath_UriDai)
            If FK01.FK01_GetKengen(C_SIRDAI_PGID, FK01.gstrInpMan, m_nKyokaKbn_SirDai, ErrMsg) <> 0 Then
                Exit Sub
            End If
            ' Full path of the purchase ledger executable, used the same way for the payment side.
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_SIRDAI_EXENAME, m_exePath_SirDai)

            ' When this changes the index, SelectedIndexChanged runs cboTyohyo_Selected, which
            ' sets the code labels and the master type of both code boxes.
            cboTyohyo.SelectedIndex = 0

            typHanbInfo.Initialize()

            ' The default period comes from the sales period that contains today's settlement
            ' date. If the lookup fails or returns a message, it falls back to the first day of
            ' the current month through its last day, the day placeholder 99 being turned into the
            ' month end by Com06_99toDD.
            Call FK01.FK01_CalcKessanYmd(Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo), KessanYmd)
            If FK01.FK01_GetHanbInfo(KessanYmd, typHanbInfo, MsgStr) = 0 And MsgStr = "" Then
                txtKikanFr.Text = typHanbInfo.FROM_YMD
                txtKikanTo.Text = typHanbInfo.TO_YMD
            Else
                txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
                txtKikanTo.Text = Com06.Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")
            End If

            ' Both code boxes start empty, and CdCheck is run on the empty value so each control's
            ' lookup state agrees with the blank code.
            txtCdFr.Text = ""
            txtCdFr.CdCheck()
            txtCdTo.Text = ""
            txtCdTo.CdCheck()

            ' The business combo is filled first, and only then is its selection set from
            ' m_Joken.BusinessCode as loaded by ReadIni.
            FK04.FK04_SetCombo_Jigyou(True, ErrMsg, cboJigyou)
            FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.BusinessCode, True, -1, 0)

            '帳票種類に応じて事業所の見出しを切り替える
            If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                ' The heading follows the voucher kind held in m_Joken; cboTyohyo_Selected changes
                ' the same label whenever the user picks another kind.
                lblJigyouTitle.Text = "請求先の事業所"
            Else
                lblJigyouTitle.Text = "支払先の事業所"
            End If
            ' Maps the stored tax method to a combo position: Denpyo selects index 0 and any other
            ' value selects index 1.
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Denpyo Then
                cboZeiSyutuHou.SelectedIndex = 0
            Else
                cboZeiSyutuHou.SelectedIndex = 1
            End If
        Catch ex As Exception
            ' Builds the message from the exception text plus the type and name of the current
            ' method, taken from stack frame 0; the same pattern recurs in every handler below.
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set only when a message was produced, so a partial setup that exits
                ' silently keeps the normal dialog result.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
    'フォームコンストラクタここまで

    ''' <summary>
    ''' フォームのロード処理です
    ''' </summary>
    ''' <param name="sender">イベント発生時の呼び出し元情報</param>
    ''' <param name="e">イベント発生源の情報</param>
    ''' <remarks>
    ''' フォームロード時の処理です
    ''' </remarks>
    Private Sub FRM_LU33_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Any text left here is shown by Finally, which also puts the form into InitErr so its
        ' controls cannot be used.
        Dim ErrMsg As String = ""

        Try
            '起動PG登録処理を行う
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, ErrMsg) < 0 Then
                Exit Sub
            End If

            ' Connects the function-key shortcuts of GcShortcut1 to this form.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Init mode shows the condition panel and disables F5 through F11 until a search has
            ' produced data.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'ただし、Form_load時にメインフォームの終了処理によるエラーが発生しないよう、フォームのコントロールは操作不能にする
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub
    'Sub Form_Load　ここまで

    ''' <summary>
    ''' フォームの終了処理（フォームの状態をiniファイルに書き込む処理だけ行う）
    ''' </summary>
    ''' <param name="sender">イベント発生時の呼び出し元情報</param>
    ''' <param name="e">イベント発生源の情報</param>
    ''' <remarks>
    ''' フォームの終了処理を行います
    ''' </remarks>
    Private Sub FRM_LU33_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Writes the close event to the operation log before any settings are saved.
        FK01.FK01_WriteOpeLog("終了", "")

        ' Window state and bounds are written even when the form is minimized; on the next start
        ' the constructor sees the minimized state and skips restoring size and position.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        ' Writes "1" or "0", the only two values the constructor distinguishes when it restores
        ' the preview check box.
        If chkPreview.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        ' Persists the tax method, the exclusion flags, the self-issue choice and the page-break
        ' flag held in m_Joken and the tax combo.
        Call WriteIni()

    End Sub
    'FormClosing　ここまで


    ''' <summary>
    ''' キー押下時処理
    ''' </summary>
    ''' <param name="sender">イベント発生時の呼び出し元情報</param>
    ''' <param name="e">イベント発生源の情報</param>
    ''' <remarks>
    ''' キー押下時に各コマンドを実行します
    ''' </remarks>
    ''' <history>
    ''' PG修正指示書 1-12 R3.05.20
    ''' </history>
    Private Sub FRM_LU33_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'ドロップダウンしている時は抜ける
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            ' While a drop-down list is open, function keys belong to that list, so F1 must not
            ' start a search.
            Exit Sub
        End If

        '自画面が操作可能な状態か
        If Not Me.Enabled Then
            ' A disabled form means a search, print or launch is in progress; ignoring keys
            ' prevents a second run from starting inside the first.
            Exit Sub
        End If

        '自画面でかつ、キー操作が可能な状態の場合ボタンのファンクションを実行する

        Select Case e.KeyCode
            Case Keys.F1
                'メモ(通常はここを修正する)
                '当画面は集計ボタンをF1として使用
                'F1押下時は集計ボタンのクリック処理をコールする
                e.Handled = True
                ' F1 runs the same search as the button; Handled is set first so the key is not
                ' passed on to the focused control.
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub
    'FRM_LU33_001_KeyDown　ここまで



    ''' <summary>
    ''' 「詳細条件」ボタン押下時の処理です
    ''' </summary>
    ''' <param name="sender">イベント発生時の呼び出し元情報</param>
    ''' <param name="e">イベント発生源の情報</param>
    ''' <remarks>
    ''' 詳細条件検索処理を行います
    ''' </remarks>
    ''' <history>
    ''' PG修正指示書 1-12 R3.05.20
    ''' </history>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click

        ' Any error text is shown by Finally, which also disposes the dialog whether or not the
        ' search ran.
        Dim ErrMsg As String = ""
        Dim frmSyosai As FRM_LU33_002 = Nothing     '詳細条件選択画面フォーム
        Dim nDialogResult As DialogResult

        Try
            '請求書区分をセット
            m_Joken.VoucherKind = CType(cboTyohyo.SelectedIndex, VoucherKind)

            ' m_Joken.VoucherKind is set from the combo before the dialog opens. Only an OK result runs
            ' the search; cancelling leaves the grid as it was.
            frmSyosai = New FRM_LU33_002

            '詳細条件設定オブジェクトのインデックスの示す画面を表示
            nDialogResult = frmSyosai.ShowDialog(Me)

            '詳細条件設定画面でOKボタン(F10)ボタンが押されているかチェックする
            If nDialogResult = Windows.Forms.DialogResult.OK Then
                '集計処理
                Call btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            ' Restores the form and cursor in case a nested search left them in the busy state
            ' before throwing.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Sub
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Disposing in Finally releases the dialog on every path, including an exception
            ' thrown by the search it started.
            If Not frmSyosai Is Nothing Then
                'フォームの終了処理
                Call frmSyosai.Dispose()
                frmSyosai = Nothing
            End If
        End Try

    End Sub
    'btnSyosai_Click　ここまで

    ''' <summary>
    ''' 「集計」ボタン押下時の処理です
    ''' </summary>
    ''' <param name="sender">イベント発生時の呼び出し元情報</param>
    ''' <param name="e">イベント発生源の情報</param>
    ''' <remarks>
    ''' データ集計処理を行います
    ''' </remarks>
    ''' <history>
    ''' PG修正指示書 1-12 R3.05.20
    ''' </history>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        ' The form is disabled before validation and re-enabled in Finally, so every exit path,
        ' including cancel and errors, returns it to a usable state.
        Dim ErrMsg As String = ""
        Dim nLoopSheetIndex As Integer = 0

        Try
            ' Disabling the form blocks keys and clicks while the DoEvents calls in each stage
            ' keep the progress dialog responsive.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '条件エラーチェック
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            ' The search range is logged before the grid is rebuilt, so a failed search is still
            ' recorded.
            FK01.FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                                  ", 請求先コード: " & txtCdFr.Text & " ～ " & txtCdTo.Text)

            'ｽﾌﾟﾚｯﾄﾞにフォーマット設定
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            'SPREADを隠して遅延対策
            spdMain.Visible = False
            ' Clears the rows of the first sheet; the loop below then removes every other sheet.
            ' RemoveAt(1) is repeated because each removal shifts the following sheets down by one
            ' index: with three sheets the loop runs twice, and sheet 0 is the only one left.
            spdMain.Sheets(0).RowCount = 0
            'スプレッドのシート数を消す
            For nLoopSheetIndex = 1 To spdMain.Sheets.Count - 1
                spdMain.Sheets.RemoveAt(1)
            Next
            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, _
                            New String() {"データ取得中", "データ加工中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            '必要なデータを取得する
            If GetData() < 0 Then
                Exit Sub
            End If

            '画面で使用する加工後のデータを作成する
            If MakeMyData(ErrMsg) < 0 Then
                Exit Sub
            End If

            '画面に読込んだデータをセットする
            If ShowData() < 0 Then
                Exit Sub
            End If

            ' With data on a sheet other than the first, the view is scrolled to the top-left
            ' corner in two moves, through column 1 and then cell (0,0); otherwise the first sheet
            ' is shown and made active.
            If spdMain.ActiveSheetIndex > 0 _
            AndAlso spdMain.ActiveSheet.RowCount > 0 Then
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheetIndex = 0
            End If

            '操作メッセージボックスを表示していれば閉じる
            Call FK01.FK01_FncToTopGamen(Me.Handle, ErrMsg)

            ' Setting m_frmSyori to Nothing tells the Finally block that the dialog is already
            ' closed, so it is not closed twice.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Hyoji enables only F10 for printing and F11 for Excel, shows the grid and gives it
            ' focus.
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            ' Errors while closing the progress dialog are swallowed so the form is still
            ' re-enabled and the main message still appears.
            Try
                If Not m_frmSyori Is Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    'btnSearch_Click　ここまで


    ''' <summary>
    ''' データ集計処理
    ''' </summary>
    ''' <returns>0=正常 -1以下=エラー・キャンセル・データなし</returns>
    Private Function GetData() As Integer

        ' Returns -255 unless every load step succeeds. Messages for errors, cancel and zero
        ' results are shown here in Finally, so callers only test the sign.
        Dim ErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try
            ' Reset first, so an exception before the DateDiff below cannot leave a month count
            ' from an earlier search.
            m_intMonthSur = 0

            '共通クラスにセットされている情報を、メンバー変数にセットする
            m_Joken.VoucherKind = CType(cboTyohyo.SelectedIndex, VoucherKind)

            '共通クラスにセットされている情報を、メンバー変数にセットする
            m_Joken.KikanFr = Trim(txtKikanFr.Text)
            m_Joken.KikanTo = Trim(txtKikanTo.Text)
            m_Joken.CodeFrom = Trim(txtCdFr.Text)
            m_Joken.CodeTo = Trim(txtCdTo.Text)
            ' The business code is taken from the Tag of the selected combo item, as set up by
            ' FK04_SetCombo_Jigyou.
            m_Joken.BusinessCode = cboJigyou.SelectedItem.Tag
            ' The combo index is cast straight to genmZeiSansyutu, and WriteIni saves that index.
            ' The item order must therefore follow the enum's values, with Denpyo (一括) first as the
            ' constructor assumes.
            m_Joken.ZeiSyutuHou = CType(cboZeiSyutuHou.SelectedIndex, FKDef.genmZeiSansyutu)

            '月数をカウント　※注意   「初期残」の月数カウントから「終了残」までとする
            '                         期間に月をまたがない場合は「初期残」「終了残」の２レコードになる
            '                         よって、終了月が１ヶ月でも、初期残と終了残になる
            m_intMonthSur = DateDiff("m", Com06.Com06_ToDate(m_Joken.KikanFr, Com06.DATESTR_TYPE.YMD), _
                                     Com06.Com06_ToDate(m_Joken.KikanTo, Com06.DATESTR_TYPE.YMD))

            ' Three units of progress, one for each of the three data sets loaded by either
            ' branch.
            m_frmSyori.SetBarValue(3, 0, 0)

            ' Both branches fill the same three fields: amounts with clearing, receipts or
            ' payments, and balances. Later stages can therefore handle billing and payment
            ' ledgers with the same code. CaseSensitive makes the CD filters in SetData_FromRendo
            ' match codes by exact case.
            If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                If m_ds_UriSirKeshi IsNot Nothing Then
                    m_ds_UriSirKeshi.Dispose()
                    m_ds_UriSirKeshi = Nothing
                End If
                m_ds_UriSirKeshi = New DataSet
                m_ds_UriSirKeshi.CaseSensitive = True

                '売上集計データを取得
                If GetData_UriKeshi(m_ds_UriSirKeshi, ErrMsg) < 0 Then
                    Exit Try
                End If
                'バーの値を増やす
                Call m_frmSyori.CountUp(0)
                ' DoEvents lets the progress dialog process a click on its cancel button before
                ' CancelClicked is tested.
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

                If m_ds_NykSha IsNot Nothing Then
                    m_ds_NykSha.Dispose()
                    m_ds_NykSha = Nothing
                End If
                m_ds_NykSha = New DataSet
                m_ds_NykSha.CaseSensitive = True

                '入金集計データを取得
                If GetData_Nyk(m_ds_NykSha, ErrMsg) < 0 Then
                    Exit Try
                End If
                'バーの値を増やす
                Call m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

                If m_dsZan IsNot Nothing Then
                    m_dsZan.Dispose()
                    m_dsZan = Nothing
                End If
                m_dsZan = New DataSet
                m_dsZan.CaseSensitive = True

                '売掛残高データを取得
                If GetUriZandaka(m_dsZan, ErrMsg) < 0 Then
                    Exit Try
                End If
                ' The balance table drives the rows of the ledger, so it alone decides a zero
                ' result; empty amount or receipt tables are allowed and show up later as zeros.
                If m_dsZan.Tables(0).Rows.Count = 0 Then
                    ErrMsg = "集計結果は0件です。"
                    Exit Try
                End If
                'バーの値を増やす
                Call m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Else
                If m_ds_UriSirKeshi IsNot Nothing Then
                    m_ds_UriSirKeshi.Dispose()
                    m_ds_UriSirKeshi = Nothing
                End If
                m_ds_UriSirKeshi = New DataSet
                m_ds_UriSirKeshi.CaseSensitive = True

                '仕入集計データを取得
                If GetData_SirKeshi(m_ds_UriSirKeshi, ErrMsg) < 0 Then
                    Exit Try
                End If
                'バーの値を増やす
                Call m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

                If m_ds_NykSha IsNot Nothing Then
                    m_ds_NykSha.Dispose()
                    m_ds_NykSha = Nothing
                End If
                m_ds_NykSha = New DataSet
                m_ds_NykSha.CaseSensitive = True

                '支払集計データを取得
                If GetData_Sha(m_ds_NykSha, ErrMsg) < 0 Then
                    Exit Try
                End If
                'バーの値を増やす
                Call m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

                If m_dsZan IsNot Nothing Then
                    m_dsZan.Dispose()
                    m_dsZan = Nothing
                End If
                m_dsZan = New DataSet
                m_dsZan.CaseSensitive = True

                '買掛残高データを取得
                If GetSirZandaka(m_dsZan, ErrMsg) < 0 Then
                    Exit Try
                End If
                If m_dsZan.Tables(0).Rows.Count = 0 Then
                    ErrMsg = "集計結果は0件です。"
                    Exit Try
                End If
                'バーの値を増やす
                Call m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            ' Reached only after all three loads succeed and no cancel was seen.
            nRtn = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function
    'GetData　ここまで

    ''' <summary>
    ''' データセットへのデータ編集関数
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常 -1=エラー</returns>
    ''' <remarks></remarks>
    Private Function MakeMyData(ByRef PO_ErrMsg As String) As Integer

        ' Unlike the other stages, this function shows no message itself; the caller displays
        ' PO_ErrMsg.
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'データテーブルを用意しておく
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            m_ds.CaseSensitive = True

            'まずはDB１行1列のデータをいったんすべてデータテーブルに編集する
            If SetData_FromRendo(PO_ErrMsg) < 0 Then
                Exit Try
            End If
            '期間が1件もない場合はエラー
            If m_ds.Tables(0).Rows.Count <= 1 Then
                PO_ErrMsg = "集計結果は0件です。"
                Exit Try
            End If

            nRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                        vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' データセットへのデータ編集関数
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常 -1=エラー</returns>
    ''' <remarks></remarks>
    Private Function SetData_FromRendo(ByRef PO_ErrMsg As String) As Integer
        ' Reused for each DataTable.Select filter text and set to Nothing after every use.
        Dim strSQL As New System.Text.StringBuilder
        Dim dsSearch1 As DataRow()
        Dim dsSearch2 As DataRow()
        Dim nRtn As Integer = -255
        Dim intLoop As Integer

        ' Per-code accumulators, reset for every balance row; they feed that code's total row.
        Dim dTotal_UriSirKin As Decimal = 0
        Dim dTotal_NykShaKin As Decimal = 0
        Dim dTotal_KesiKin As Decimal = 0
        Dim dTotal_MiKesiKin As Decimal = 0
        Dim dTotal_Zan As Decimal = 0

        ' Accumulators over all codes that were kept, written to the grand total row at the end.
        Dim dTotal_UriSirKin_T As Decimal = 0
        Dim dTotal_NykShaKin_T As Decimal = 0
        Dim dTotal_KesiKin_T As Decimal = 0
        Dim dTotal_MiKesiKin_T As Decimal = 0
        Dim dTotal_Zan_T As Decimal = 0

        Try
            PO_ErrMsg = ""

            ' One row per ledger line. TOTAL_FL holds the enmTotal_Fl kind of the row. CD and RM
            ' are filled only on opening-balance rows, so they show once per code. CD_INV and
            ' RM_INV carry the code on every row except the grand total, and printing page breaks
            ' and double-click launches read them from there.
            Dim dt As DataTable = New DataTable("Getuji")
            'データテーブルのインスタンス化
            With dt
                'データボリュメンバーの追加
                .Columns.Add("TOTAL_FL", System.Type.GetType("System.Int32"))
                .Columns.Add("CD", System.Type.GetType("System.String"))
                .Columns.Add("RM", System.Type.GetType("System.String"))
                .Columns.Add("MONTH", System.Type.GetType("System.String"))
                .Columns.Add("KIKAN", System.Type.GetType("System.String"))
                .Columns.Add("URISIR_KIN", System.Type.GetType("System.Decimal"))
                .Columns.Add("NYKSHA_KIN", System.Type.GetType("System.Decimal"))
                .Columns.Add("ZANDAKA", System.Type.GetType("System.Decimal"))
                .Columns.Add("KESHI_KIN", System.Type.GetType("System.Decimal"))
                .Columns.Add("MIKESHI_KIN", System.Type.GetType("System.Decimal"))
                .Columns.Add("CD_INV", System.Type.GetType("System.String"))
                .Columns.Add("RM_INV", System.Type.GetType("System.String"))
            End With

            'データ行にデータをセットする
            m_frmSyori.SetBarValue(m_dsZan.Tables(0).Rows.Count, 0, 0)

            Dim row As DataRow = dt.NewRow

            For intLoop = 0 To m_dsZan.Tables(0).Rows.Count - 1
                Dim dRowZan As DataRow = Nothing

                row = dt.NewRow
                dTotal_UriSirKin = 0
                dTotal_NykShaKin = 0
                dTotal_KesiKin = 0
                dTotal_MiKesiKin = 0
                dTotal_Zan = 0

                ' The exclusions are tested in order and the first match skips the code. Zero
                ' opening balance and zero closing balance each exclude on their own. Within the
                ' third test, "no activity" is checked before "all zero", so "all zero" changes
                ' the result only when "no activity" is off.
                dRowZan = m_dsZan.Tables(0).Rows(intLoop)
                '条件に合わない場合は次のループへ
                '売上額初期残０円
                If m_Joken.Jogai_StartZan0 And _
                    CDec(dRowZan("START_ZAN")) = 0 Then
                    ' The jump skips all rows for this code but still reaches the progress and
                    ' cancel checks at the end of the loop.
                    GoTo CONTINUE_FOR
                    '最終残０円
                ElseIf m_Joken.Jogai_EndZan0 And _
                    CDec(dRowZan("END_ZAN")) = 0 Then
                    GoTo CONTINUE_FOR
                ElseIf m_Joken.Jogai_Hassei0 Or _
                       m_Joken.Jogai_All0 Then
                    ' Looks for any amount or receipt row for this code over the whole period,
                    ' without regard to month.
                    strSQL = New System.Text.StringBuilder
                    strSQL.AppendFormat("CD = '" & dRowZan("CD").ToString & "'")
                    dsSearch1 = m_ds_UriSirKeshi.Tables(0).Select(strSQL.ToString)
                    strSQL = Nothing

                    strSQL = New System.Text.StringBuilder
                    strSQL.AppendFormat("CD = '" & dRowZan("CD").ToString & "'")
                    dsSearch2 = m_ds_NykSha.Tables(0).Select(strSQL.ToString)
                    strSQL = Nothing

                    '発生無し０円
                    If m_Joken.Jogai_Hassei0 AndAlso _
                        (dsSearch1.Length = 0 And dsSearch2.Length = 0) Then
                        GoTo CONTINUE_FOR
                        'すべて０円
                    ElseIf m_Joken.Jogai_All0 AndAlso _
                       (CDec(dRowZan("START_ZAN")) = 0 And CDec(dRowZan("END_ZAN")) = 0 _
                       And dsSearch1.Length = 0 And dsSearch2.Length = 0) Then
                        GoTo CONTINUE_FOR
                    End If

                End If

                ' Opening-balance row: only ZANDAKA carries an amount. The amount columns stay
                ' DBNull, which is why ShowData and PrintData test NYKSHA_KIN for empty text
                ' before converting it.
                row("TOTAL_FL") = enmTotal_Fl.Zenzan
                row("CD") = dRowZan("CD")
                row("RM") = dRowZan("RM")
                row("MONTH") = "前残"
                row("CD_INV") = dRowZan("CD")
                row("RM_INV") = dRowZan("RM")
                row("ZANDAKA") = dRowZan("START_ZAN")

                '累計金額に初期残を設定
                dTotal_Zan = CDec(dRowZan("START_ZAN"))

                dt.Rows.Add(row)

                Dim dCounter As Integer
                ' One row per calendar month, from 0 to m_intMonthSur inclusive.
                For dCounter = 0 To m_intMonthSur

                    row = dt.NewRow()
                    Dim strGetuji As String = ""
                    Dim strKikan As String = ""
                    ' Recomputed on every pass from KikanFr; only the year and month of dtWork are
                    ' used, so AddMonths clamping a day such as the 31st to a shorter month does
                    ' not matter.
                    Dim dtStart As Date = Com06.Com06_ToDate(m_Joken.KikanFr, Com06.DATESTR_TYPE.YMD)
                    Dim dtWork As Date = Date.MinValue
                    dsSearch1 = Nothing
                    dsSearch2 = Nothing

                    row("TOTAL_FL") = enmTotal_Fl.Normal

                    '月度の期間を求める
                    dtWork = dtStart.AddMonths(dCounter)
                    ' The first month starts on the period's own start day. Later months start on
                    ' the 1st, and the label is the first seven characters of the formatted start,
                    ' yyyy/MM.
                    If dCounter = 0 Then
                        strGetuji = Mid(Com06.Com06_DayFmt(m_Joken.KikanFr), 1, 7)
                        strKikan = Com06.Com06_DayFmt(m_Joken.KikanFr) & "～"
                    Else
                        strGetuji = dtWork.ToString("yyyy/MM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        strKikan = Com06.Com06_DayFmt(dtWork.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01") & "～"
                    End If

                    '終了月以外は月末日、終了月は期間の終了日
                    If dCounter <> m_intMonthSur Then
                        strKikan = strKikan & Com06.Com06_DayFmt(Com06.Com06_99toDD(dtWork.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99"))
                    Else
                        strKikan = strKikan & Com06.Com06_DayFmt(m_Joken.KikanTo)
                    End If

                    '月度、期間
                    row("MONTH") = strGetuji   '月度
                    row("KIKAN") = strKikan   '期間

                    '売上仕入額
                    strSQL = New System.Text.StringBuilder
                    ' The month key DEN_YM is yyyyMM, taken from the yyyy/MM label by dropping the
                    ' slash; only the first matching row is read, so further rows for the same
                    ' code and month would be ignored.
                    strSQL.AppendFormat("CD = '" & dRowZan("CD").ToString & "' AND DEN_YM = '" & Mid(strGetuji, 1, 4) & Mid(strGetuji, 6, 2) & "'")
                    dsSearch1 = m_ds_UriSirKeshi.Tables(0).Select(strSQL.ToString)
                    strSQL = Nothing

                    ' A month with no amount row shows zeros rather than blanks, so the running
                    ' balance and the totals can add it safely.
                    If dsSearch1.Length = 0 Then
                        row("URISIR_KIN") = 0
                        row("KESHI_KIN") = 0
                        row("MIKESHI_KIN") = 0
                    Else
                        row("URISIR_KIN") = dsSearch1(0).Item("URISIR_GOKEI")
                        row("KESHI_KIN") = dsSearch1(0).Item("KESI_KIN")
                        row("MIKESHI_KIN") = dsSearch1(0).Item("MIKESHI_KIN")
                    End If

                    '入金支払額
                    strSQL = New System.Text.StringBuilder
                    ' Receipts or payments are looked up with the same code and month key as the
                    ' amounts.
                    strSQL.AppendFormat("CD = '" & dRowZan("CD").ToString & "' AND DEN_YM = '" & Mid(strGetuji, 1, 4) & Mid(strGetuji, 6, 2) & "'")
                    dsSearch2 = m_ds_NykSha.Tables(0).Select(strSQL.ToString)
                    strSQL = Nothing

                    If dsSearch2.Length = 0 Then
                        row("NYKSHA_KIN") = 0
                    Else
                        row("NYKSHA_KIN") = dsSearch2(0).Item("NYKSHA_GOKEI")
                    End If

                    ' NYKSHA_KIN is added, not subtracted, so receipts and payments must be stored
                    ' with the opposite sign. For example, an opening balance of 1000, sales of
                    ' 500 and a receipt stored as -300 give 1200; the display later shows the
                    ' receipt as 300.
                    dTotal_Zan = dTotal_Zan + CDec(row("URISIR_KIN")) + CDec(row("NYKSHA_KIN"))
                    dTotal_UriSirKin = dTotal_UriSirKin + CDec(row("URISIR_KIN"))
                    dTotal_NykShaKin = dTotal_NykShaKin + CDec(row("NYKSHA_KIN"))
                    dTotal_KesiKin = dTotal_KesiKin + CDec(row("KESHI_KIN"))
                    dTotal_MiKesiKin = dTotal_MiKesiKin + CDec(row("MIKESHI_KIN"))

                    '残高
                    row("ZANDAKA") = dTotal_Zan

                    row("CD_INV") = dRowZan("CD")
                    row("RM_INV") = dRowZan("RM")

                    dt.Rows.Add(row)

                Next dCounter

                'コード集計行を編集する

                row = dt.NewRow()
                ' Code total row: the amounts are sums over the months, but ZANDAKA is the final
                ' running balance, which is the closing balance and not a sum.
                row("TOTAL_FL") = enmTotal_Fl.Toksk_Total
                row("CD") = ""
                row("RM") = ""
                row("MONTH") = "合計"
                row("KIKAN") = ""

                row("URISIR_KIN") = dTotal_UriSirKin
                row("NYKSHA_KIN") = dTotal_NykShaKin
                row("KESHI_KIN") = dTotal_KesiKin
                row("MIKESHI_KIN") = dTotal_MiKesiKin
                row("ZANDAKA") = dTotal_Zan
                ' The code stays in CD_INV so that printing keeps this row on the same page as the
                ' code's months.
                row("CD_INV") = dRowZan("CD")
                row("RM_INV") = dRowZan("RM")

                dTotal_UriSirKin_T = dTotal_UriSirKin_T + dTotal_UriSirKin
                dTotal_NykShaKin_T = dTotal_NykShaKin_T + dTotal_NykShaKin
                dTotal_KesiKin_T = dTotal_KesiKin_T + dTotal_KesiKin
                dTotal_MiKesiKin_T = dTotal_MiKesiKin_T + dTotal_MiKesiKin
                ' The grand total balance is the sum of every kept code's closing balance.
                dTotal_Zan_T = dTotal_Zan_T + dTotal_Zan

                dt.Rows.Add(row)

' Skipped and completed codes both arrive here, so progress and the cancel test run once for every
' balance row.
CONTINUE_FOR:
                'バーの値を増やす
                Call m_frmSyori.CountUp(1)
                Application.DoEvents()
                ' Cancelling leaves the table out of m_ds and returns -255, and MakeMyData passes
                ' the cancel message up.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next intLoop

            '全体の集計を行う

            row = dt.NewRow()
            row("TOTAL_FL") = enmTotal_Fl.Total
            row("CD") = ""
            row("RM") = "＊ " & FK01.gstrKaiRyk & "計 ＊"
            row("MONTH") = ""
            row("KIKAN") = ""
            row("URISIR_KIN") = dTotal_UriSirKin_T
            row("NYKSHA_KIN") = dTotal_NykShaKin_T
            row("KESHI_KIN") = dTotal_KesiKin_T
            row("MIKESHI_KIN") = dTotal_MiKesiKin_T
            row("ZANDAKA") = dTotal_Zan_T
            row("CD_INV") = ""
            row("RM_INV") = ""

            dt.Rows.Add(row)

            ' The table is attached only after every code has been processed, so a failed or
            ' cancelled run leaves m_ds empty.
            m_ds.Tables.Add(dt)

            nRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                        vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

        Return nRtn
    End Function
    'SetData_FromRendo　ここまで

    ''' <summary>
    ''' ｽﾌﾟﾚｯﾄﾞへの編集データ転送
    ''' </summary>
    ''' <returns>0=正常 -1=エラー</returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer

        ' Messages are shown here in Finally; btnSearch_Click only tests the return value.
        Dim ErrMsg As String = ""
        Dim dt As DataTable
        Dim nRtn As Integer = -255

        Try
            dt = m_ds.Tables(0)
            ' Rows are written to whichever sheet is active when ShowData starts.
            Dim sht_u As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

            'DBから読み込んだデータをスプレッドに出力する。
            m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
            ' Column captions switch between the billing and payment wording; the same choice sets
            ' the print titles in PrintData and KaiPage.
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spdMain.ActiveSheet.RowCount = 0
            If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.Cd).Text = "請求先コード"
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.Rm).Text = "請求先略名"
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.UriSir_Kin).Text = "売上額"
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.NyuSha_Kin).Text = "入金額"
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.ZanKin).Text = "売掛残高"

            Else
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.Cd).Text = "支払先コード"
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.Rm).Text = "支払先略名"
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.UriSir_Kin).Text = "仕入額"
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.NyuSha_Kin).Text = "支払額"
                spdMain.ActiveSheet.ColumnHeader.Cells(0, enmCol1.ZanKin).Text = "買掛残高"
            End If
            ' Rows are added one at a time, and style ranges are applied by enmCol1 position, so
            ' the enum's column order must match the layout: text columns through Kikan, currency
            ' from UriSir_Kin to MiKeshi_Kin, then the hidden columns.
            Dim newRow As Integer = 0
            For intLoop As Integer = 0 To dt.Rows.Count - 1

                sht_u.AddRows(sht_u.RowCount, 1)

                newRow = sht_u.RowCount - 1
                sht_u.Cells(newRow, enmCol1.Cd, newRow, enmCol1.Kikan).StyleName = C_STYLENAME_TEXT
                sht_u.Cells(newRow, enmCol1.UriSir_Kin, newRow, enmCol1.MiKeshi_Kin).StyleName = C_STYLENAME_CURRENCY
                sht_u.Cells(newRow, enmCol1.Cd_Inv, newRow, enmCol1.Meisai_Fl).StyleName = C_STYLENAME_TEXT
                sht_u.Cells(newRow, enmCol1.Cd).Text = dt.Rows(intLoop).Item("CD").ToString
                sht_u.Cells(newRow, enmCol1.Rm).Text = dt.Rows(intLoop).Item("RM").ToString
                sht_u.Cells(newRow, enmCol1.Month).Text = dt.Rows(intLoop).Item("MONTH").ToString
                sht_u.Cells(newRow, enmCol1.Kikan).Text = dt.Rows(intLoop).Item("KIKAN").ToString
                sht_u.Cells(newRow, enmCol1.UriSir_Kin).Text = dt.Rows(intLoop).Item("URISIR_KIN").ToString
                If dt.Rows(intLoop).Item("NYKSHA_KIN").ToString.Trim <> "" Then
                    ' Flips the stored sign back for display; an empty value from an
                    ' opening-balance row is skipped, since CDec of DBNull would throw.
                    sht_u.Cells(newRow, enmCol1.NyuSha_Kin).Text = (CDec(dt.Rows(intLoop).Item("NYKSHA_KIN")) * -1).ToString
                End If
                sht_u.Cells(newRow, enmCol1.ZanKin).Text = dt.Rows(intLoop).Item("ZANDAKA").ToString
                sht_u.Cells(newRow, enmCol1.Keshi_Kin).Text = dt.Rows(intLoop).Item("KESHI_KIN").ToString
                sht_u.Cells(newRow, enmCol1.MiKeshi_Kin).Text = dt.Rows(intLoop).Item("MIKESHI_KIN").ToString
                ' The two hidden columns hold the code and the row kind that
                ' spdMain_CellDoubleClick reads back.
                sht_u.Cells(newRow, enmCol1.Cd_Inv).Text = dt.Rows(intLoop).Item("CD_INV").ToString
                sht_u.Cells(newRow, enmCol1.Meisai_Fl).Text = dt.Rows(intLoop).Item("TOTAL_FL").ToString

                ' Grand total rows and code total rows get separate background colors across every
                ' column of the sheet.
                If CInt(dt.Rows(intLoop).Item("TOTAL_FL")) = enmTotal_Fl.Total Then

                    '全集計行に背景色を設定
                    spdMain.ActiveSheet.Cells(sht_u.RowCount - 1, 0, sht_u.RowCount - 1, sht_u.ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    spdMain.ActiveSheet.Cells(sht_u.RowCount - 1, 0, sht_u.RowCount - 1, sht_u.ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                ElseIf CInt(dt.Rows(intLoop).Item("TOTAL_FL")) = enmTotal_Fl.Toksk_Total Then

                    '集計行に背景色を設定
                    spdMain.ActiveSheet.Cells(sht_u.RowCount - 1, 0, sht_u.RowCount - 1, sht_u.ColumnCount - 1).BackColor = FK01.gcolorLightBlue
                    spdMain.ActiveSheet.Cells(sht_u.RowCount - 1, 0, sht_u.RowCount - 1, sht_u.ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                End If

                'バーの値を増やす
                Call m_frmSyori.CountUp(2)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next intLoop
            sht_u = Nothing

            ' One frozen trailing row keeps the last row, the grand total, in view while the rest
            ' of the sheet scrolls.
            For intLoop As Integer = 0 To spdMain.Sheets.Count - 1
                spdMain.Sheets(intLoop).FrozenTrailingRowCount = 1
            Next intLoop

            ' Hides the first sheet and makes the second active; btnSearch_Click then scrolls the
            ' active sheet to its top-left.
            spdMain.Sheets(0).Visible = False
            spdMain.ActiveSheetIndex = 1

            nRtn = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' ステータス処理（ボタンの制御やフォームの制御）
    ''' </summary>
    ''' <param name="PI_Mode">ステータス</param>
    ''' <remarks>
    ''' ステータス処理（ボタンの制御やフォームの制御）
    ''' </remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Unknown modes produce a message instead of changing buttons, yet m_mode is still updated
        ' afterwards.
        Dim ErrMsg As String = ""

        Try
            Select Case PI_Mode
                ' Used when Load fails: the conditions stay hidden and every function key from F5
                ' to F11 is disabled.
                Case MyMode.InitErr
                    'コントロールを操作不能にする
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Before the first search no data exists, so the print and Excel keys stay
                ' disabled.
                Case MyMode.Init
                    '初期状態
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' After a search, only F10 (print) and F11 (Excel) are enabled, because both need
                ' the data in m_ds or the grid.
                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else
                    ErrMsg = "入力パラメータが不正です。" + vbCrLf + "PI_Mode = " + CStr(PI_Mode) + "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    'SubChangeMode　ここまで

    ''' <summary>
    ''' このフォームのF5ボタン押下時処理（FRM_COM01_001クラスをオーバーライド）
    ''' </summary>
    ''' <remarks>
    ''' このフォームのF5ボタン押下時処理です
    ''' </remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub
    'SubF5Syori　ここまで

    ''' <summary>
    ''' このフォームのF6ボタン押下時処理（FRM_COM01_001クラスをオーバーライド）
    ''' </summary>
    ''' <remarks>
    ''' このフォームのF6ボタン押下時処理です
    ''' </remarks>
    Protected Overrides Sub SubF6Syori()

    End Sub
    'SubF6Syori　ここまで

    ''' <summary>
    ''' このフォームのF8ボタン押下時処理（FRM_COM01_001クラスをオーバーライド）
    ''' </summary>
    ''' <remarks>
    ''' このフォームのF8ボタン押下時処理です
    ''' </remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub
    'SubF8Syori　ここまで

    ''' <summary>
    ''' このフォームのF9ボタン押下時処理（FRM_COM01_001クラスをオーバーライド）
    ''' </summary>
    ''' <remarks>
    ''' このフォームのF9ボタン押下時処理です
    ''' </remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub
    'SubF9Syori　ここまで

    ''' <summary>
    ''' このフォームのF10ボタン押下時処理（FRM_COM01_001クラスをオーバーライド）(印刷処理)
    ''' </summary>
    ''' <remarks>
    ''' このフォームのF10ボタン押下時処理です
    ''' </remarks>
    Protected Overrides Sub SubF10Syori()

        ' The default printer is restored in Finally on every exit, including the early exit when
        ' no printer is found.
        Dim ErrMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                                  ", 請求先コード: " & txtCdFr.Text & " ～ " & txtCdTo.Text)

            Dim strIniReadBuff As String = ""
            Dim dataIsExists As Boolean = False
            Dim wChkPrnName As String = ""

            ' The last printer used is read from the ini key ZenkaiPrinterName and checked for
            ' availability before use.
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strIniReadBuff)
            'プリンタセット
            Dim strPrinterName As String = ""
            strPrinterName = Com02.Com02_CheckWanPrinter(strIniReadBuff, wChkPrnName, dataIsExists)
            '読み込んだ前回のプリンタが使えない場合はデフォルトプリンタ名を使用する
            'さらにデフォルトプリンタも使えず、プレビューを使わない場合は印刷しない
            If strPrinterName = "" Then
                strPrinterName = wChkPrnName
                ' Printing stops only when no printer is found and preview is off; with preview on
                ' it continues even with an empty printer name.
                If chkPreview.Checked = False And strPrinterName = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            ' The system default printer is switched for the duration of the print; the Finally
            ' block sets it back to gstrDefaultPrinterNm.
            Call FK01.FK01_SetDefaultPrinter(strPrinterName)

            ' Builds the report through PrintCommon with the Excel sheet-name handling off; any
            ' message it returns is shown in Finally.
            If PrintCommon(False, ErrMsg) < 0 Then
                Exit Sub
            End If
            'プレビュー画面にプリンタ名を渡す
            Dim prevIU As New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\月次元帳", strPrinterName)
            prevIU.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            If chkPreview.Checked = True Then
                prevIU.ShowDialog(Me)
            Else
                ' With preview off the document goes straight to the printer without showing a
                ' dialog.
                prevIU.PrintDirect()
            End If
            prevIU.Dispose()
            prevIU = Nothing

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            '既定のプリンタに設定されているプリンタを戻す
            Call FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Try
                ' PrintCommon leaves the progress dialog open when it fails, so it is closed here.
                If Not m_frmSyori Is Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    'SubF10Syori　ここまで

    ''' <summary>
    ''' このフォームのF11ボタン押下時処理（FRM_COM01_001クラスをオーバーライド)(EXCELボタン)
    ''' </summary>
    ''' <remarks>
    ''' このフォームのF11ボタン押下時処理（FRM_COM01_001クラスをオーバーライド）
    ''' </remarks>
    Protected Overrides Sub SubF11Syori()

        ' Exports the grid itself, not m_ds, so it reflects whatever the active sheet shows.
        Dim ErrMsg As String = ""

        Try
            ' An empty active sheet is reported without disabling the form.
            If spdMain.ActiveSheet.RowCount = 0 Then
                ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                                  ", 請求先コード: " & txtCdFr.Text & " ～ " & txtCdTo.Text)

            'プリント条件文字列を作る
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
            If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                m_prtJoken.AppendLine("請求先: " & txtCdFr.Text & " " & lblRmFr.Text & "～" & txtCdTo.Text & " " & lblRmTo.Text)
            Else
                m_prtJoken.AppendLine("支払先: " & txtCdFr.Text & " " & lblRmFr.Text & "～" & txtCdTo.Text & " " & lblRmTo.Text)
            End If
            ' Gyou is labelled 調整税, and every other tax method is labelled 一括税.
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                m_prtJoken.AppendLine("税表示: 調整税")
            Else
                m_prtJoken.AppendLine("税表示: 一括税")
            End If

            ' The grid, the sheet name and the condition text are handed to
            ' Com08.SetExceDirectOut, which writes the output and reports through ErrMsg.
            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, ErrMsg)

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            Try
                If Not m_frmSyori Is Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 印刷処理　（プレビュー、印刷）
    ''' </summary>
    ''' <param name="PI_ForExcel">エクセル出力の場合 True</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>-1 ERROR, 0 OK</returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Returns -255 unless the template exists and PrintData succeeds; a PrintData failure
        ' comes back with PO_ErrMsg empty because PrintData has already shown its own message.
        Dim nrtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'エクセルテンプレートファイルの存在を確認する
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理MSG設定
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            m_outPageCount = 0

            ' The condition text printed in the report header is rebuilt from m_Joken and the code
            ' labels on every print.
            m_prtJoken.Length = 0
            m_prtJoken.Append("期間: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) & " ")
            If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                m_prtJoken.Append("請求先: " & txtCdFr.Text & " " & lblRmFr.Text & "～" & txtCdTo.Text & " " & lblRmTo.Text)
            Else
                m_prtJoken.Append("支払先: " & txtCdFr.Text & " " & lblRmFr.Text & "～" & txtCdTo.Text & " " & lblRmTo.Text)
            End If
            If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                m_prtJoken.Append(" 税表示: 調整税")
            Else
                m_prtJoken.Append(" 税表示: 一括税")
            End If

            'デザインをセット
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_Cols = C_DSN_COLS

            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            '操作メッセージボックスを表示していれば閉じる
            Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' The dialog is closed only on success; on failure the caller's Finally closes it.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            nrtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                        vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

        Return nrtn

    End Function

    ''' <summary>
    ''' 請求先コードがFrのとき、Toが大きい値なら、同じ値をセットする
    ''' </summary>
    ''' <param name="sender">イベント発生時の呼び出し元情報</param>
    ''' <param name="e">イベント発生源の情報</param>
    ''' <remarks>
    ''' 請求先コードがFrのとき、Toが大きい値なら、同じ値をセットする
    ''' </remarks>
    Private Sub txtseqskCdFr_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCdFr.Validated

        ' Codes are compared as text, so an empty To code is always smaller than any entered From
        ' code and gets the From code and its name.
        If txtCdTo.Text < txtCdFr.Text Then
            txtCdTo.Text = txtCdFr.Text
            lblRmTo.Text = lblRmFr.Text
        End If
    End Sub
    'txtseqskCdFr_Validated　ここまで

    ''' <summary>
    ''' 請求書区分が選択された時の処理です
    ''' </summary>
    ''' <param name="sender">イベント発生時の呼び出し元情報</param>
    ''' <param name="e">イベント発生源の情報</param>
    ''' <remarks>
    ''' 請求書区分が選択された時の処理です
    ''' </remarks>
    Private Sub cboTyohyo_Selected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTyohyo.SelectedIndexChanged
        ' The combo index is compared directly with VoucherKind, so the item order must follow the
        ' enum's values.
        If cboTyohyo.SelectedIndex = VoucherKind.SeqKake Then
            lblCdTitle.Text = "請求先"
            lblJigyouTitle.Text = "請求先の事業所"

            ' Switching kind clears both codes, because a billing code is not valid as a payment
            ' code; the master type decides which table CdCheck looks in.
            txtCdFr.Text = ""
            txtCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
            txtCdFr.CdCheck()
            txtCdTo.Text = ""
            txtCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
            txtCdTo.CdCheck()
        Else
            lblCdTitle.Text = "支払先"
            lblJigyouTitle.Text = "支払先の事業所"

            txtCdFr.Text = ""
            txtCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
            txtCdFr.CdCheck()
            txtCdTo.Text = ""
            txtCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
            txtCdTo.CdCheck()
        End If
    End Sub
    'cboTyohyo_Selected　ここまで

    ''' <summary>
    ''' 検索前チェック処理
    ''' </summary>
    ''' <returns>0=正常 -1=エラー</returns>
    ''' <remarks>検索実行前に、必要な項目が指定されているか確認する。
    ''' </remarks>
    Private Function FncErrCheck() As Integer

        ' Returns -255 on the first failed check; only one message is shown and focus moves to the
        ' field at fault.
        Dim ErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try

            '必須入力項目をチェックする。
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                ErrMsg = "期間を指定してください"
            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                ErrMsg = "期間を指定してください"
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" _
            AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                '上記、両方で入力されている場合、大小チェック
                Me.ActiveControl = txtKikanTo
                ' The period texts are compared as strings, which orders correctly for same-length
                ' yyyyMMdd values like those set in the constructor.
                ErrMsg = "期間の範囲指定が不正です"
            ElseIf Trim(txtCdFr.Text) <> "" And Trim(txtCdTo.Text) <> "" _
            AndAlso txtCdFr.Text > txtCdTo.Text Then
                Me.ActiveControl = txtCdFr
                ' The wording follows m_Joken.VoucherKind, which GetData and btnSyosai_Click set
                ' from the kind combo.
                If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                    ErrMsg = "請求先の範囲指定が不正です"
                Else
                    ErrMsg = "支払先の範囲指定が不正です"
                End If
            End If

            ' btnSearch_Click has already disabled the form, so it is re-enabled before the
            ' message. ErrMsg is then cleared so Finally does not show it a second time.
            If ErrMsg <> "" Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ErrMsg = ""
                Exit Try
            End If

            nRtn = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function
    'FncErrCheck　ここまで

    ''' <summary>
    ''' スプレッドIniファイル設定　
    ''' </summary>
    ''' <returns>0=正常 -1=エラー</returns>
    ''' <remarks>スプレッドのデータ部以外のIniファイル設定を行う処理です。
    ''' </remarks>
    Private Function SetSpdDefine() As Integer

        ' Each style registration fills ErrMsg on failure; Finally shows it and the function
        ' returns -255.
        Dim ErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try

            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            'spdMainのスタイルを設定
            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain)

            ' R1C1 reference style and the settings below apply to the first sheet only.
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            'Sheet1のスタイルを設定
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            spdMain.Sheets(0).AllowNoteEdit = False

            ' Registers three text styles, left, right and centered, each allowing 255 characters,
            ' under names that ShowData applies cell by cell.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ' Currency with 0 decimals within plus or minus 99999999999999, used by ShowData for
            ' every amount column.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            ' Unit-price and quantity styles take their decimal places from the FK01 display
            ' settings.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            'スプレッドのデータ表示用列を非表示
            spdMain.Sheets(0).Columns(enmCol1.Cd_Inv).Visible = False
            spdMain.Sheets(0).Columns(enmCol1.Meisai_Fl).Visible = False

            nRtn = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function
    'SetSpdDefine　ここまで

    ''' <summary>
    ''' スプレッドダブルクリック時処理です。
    ''' </summary>
    ''' <param name="sender">イベント発生時の呼び出し元情報</param>
    ''' <param name="e">イベント発生源の情報</param>
    ''' <remarks>スプレッドのデータ部をダブルクリックした時、起動PGテーブルに
    ''' 未登録であれば、対象のPGを起動する処理を実行します。
    ''' </remarks>
    Private Sub spdMain_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        Dim strArgument As String
        Dim nParentHandle As IntPtr

        Dim ErrMsg As String = ""
        Dim nRtn As Integer

        Dim strTokskCd As String = ""
        Dim strMeisai As String = ""
        Dim strHizukeFr As String = ""
        Dim strHizukeTo As String = ""
        Dim nTokuiFl As Integer = 0

        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'ダブルクリックされた行の請求先コード、明細フラグを取得する
            strTokskCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol1.Cd_Inv).Text)
            If strTokskCd = "" Then
                Exit Sub
            End If
            ' Opening-balance and total rows carry no single month, so only month rows start a
            ' ledger.
            strMeisai = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol1.Meisai_Fl).Text)
            '合計行の場合は起動しない
            If strMeisai = CStr(enmTotal_Fl.Zenzan) _
            Or strMeisai = CStr(enmTotal_Fl.Toksk_Total) _
            Or strMeisai = CStr(enmTotal_Fl.Total) Then
                Exit Sub
            End If
            '発生期間は期間列から取得する
            strHizukeFr = Mid(Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol1.Kikan).Text), 1, 4) & _
                          Mid(Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol1.Kikan).Text), 6, 2) & _
                          Mid(Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol1.Kikan).Text), 9, 2)
            strHizukeTo = Mid(Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol1.Kikan).Text), 12, 4) & _
                          Mid(Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol1.Kikan).Text), 17, 2) & _
                          Mid(Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol1.Kikan).Text), 20, 2)

            '起動パラメータセット
            Dim strJigyouCd As String = ""
            ' Arguments are separated by spaces, so an empty business code would shift every later
            ' argument; "Blank" holds its place.
            If m_Joken.BusinessCode = "" Then
                strJigyouCd = "Blank"
            Else
                strJigyouCd = m_Joken.BusinessCode
            End If

            'PG起動がかぶらないように未起動ならエントリーする
            Dim strArgument2 As String
            Dim strParentPGID As String
            Dim wBlnFrmNew As Boolean

            If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                '得意先元帳画面を起動
                If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                    nTokuiFl = 1
                Else
                    nTokuiFl = 0
                End If
                ' Argument order: company code, user, terminal, terminal name, a literal 0, the
                ' code, period start, period end, nTokuiFl, business code and tax method.
                strArgument = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " 0 " & strTokskCd & " " & strHizukeFr & " " & strHizukeTo & " " & nTokuiFl & " " & strJigyouCd & " " & m_Joken.ZeiSyutuHou

                'パラメータで起動されたフォームオブジェクトの有無をチェック
                nRtn = FK01.FK01_FncCheckHyojiPG(C_URIDAI_PGID, nParentHandle, ErrMsg)
                If nRtn < 0 Then
                    Exit Sub
                Else
                    'すでに表示中の場合は起動しない
                    If nRtn = 15 Then
                        MessageBox.Show("得意先元帳画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                End If

                strArgument2 = ""
                strParentPGID = ""
                wBlnFrmNew = False
                ' Registers the launch beforehand. A positive result means strParentPGID is
                ' running on another terminal and blocks the launch, while a negative one ends
                ' with FK01's message.
                nRtn = FK01.FK01_FncEntry_PGID(C_URIDAI_PGID, strArgument2, strParentPGID, ErrMsg, wBlnFrmNew)
                If nRtn <> 0 Then
                    If nRtn > 0 Then
                        ErrMsg = "他の端末で 『" & strParentPGID & "』 が起動されているため、" & vbCrLf & _
                                 "この端末で 『得意先元帳』 を起動することはできません。"
                    End If
                    Exit Sub
                End If

                'PG起動時にWin32Exceptionが出なければOkとする
                If Process.Start(m_exePath_UriDai, strArgument) Is Nothing Then
                    ErrMsg = "プログラムの起動に失敗しました。" + vbCrLf + ErrMsg
                    Exit Sub
                End If

                'フォームオブジェクト作成待ち
                Dim nLoopCount As Integer = 0
                ' Polls every 100 ms until the launched program registers a window handle. After
                ' 51 polls that find nothing, about five seconds, the wait ends without a message.
                ' Any other result leaves after ReadPgHandle's own message box.
                Do
                    Call System.Threading.Thread.Sleep(100)
                    nRtn = ReadPgHandle(C_URIDAI_PGID, ErrMsg)
                    Select Case nRtn
                        Case 0
                            Exit Do

                        Case 15
                            nLoopCount = nLoopCount + 1
                            If nLoopCount > 50 Then
                                Exit Do
                            End If

                        Case Else
                            Exit Sub

                    End Select
                Loop

            Else
                '仕入先元帳画面を起動
                If m_Joken.VoucherKind = VoucherKind.ShaKake Then
                    nTokuiFl = 1
                Else
                    nTokuiFl = 0
                End If
                ' Same argument order as the sales ledger launch.
                strArgument = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " 0 " & strTokskCd & " " & strHizukeFr & " " & strHizukeTo & " " & nTokuiFl & " " & strJigyouCd & " " & m_Joken.ZeiSyutuHou
                'パラメータで起動されたフォームオブジェクトの有無をチェック
                nRtn = FK01.FK01_FncCheckHyojiPG(C_SIRDAI_PGID, nParentHandle, ErrMsg)
                If nRtn < 0 Then
                    Exit Sub
                Else
                    'すでに表示中の場合は起動しない
                    If nRtn = 15 Then
                        MessageBox.Show("仕入先元帳画面は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                End If

                strArgument2 = ""
                strParentPGID = ""
                wBlnFrmNew = False
                ' Same launch registration as the sales ledger, keyed on C_SIRDAI_PGID.
                nRtn = FK01.FK01_FncEntry_PGID(C_SIRDAI_PGID, strArgument2, strParentPGID, ErrMsg, wBlnFrmNew)
                If nRtn <> 0 Then
                    If nRtn > 0 Then
                        ErrMsg = "他の端末で 『" & strParentPGID & "』 が起動されているため、" & vbCrLf & _
                                 "この端末で 『仕入先元帳』 を起動することはできません。"
                    End If
                    Exit Sub
                End If

                'PG起動時にWin32Exceptionが出なければOkとする
                If Process.Start(m_exePath_SirDai, strArgument) Is Nothing Then
                    ErrMsg = "プログラムの起動に失敗しました。" + vbCrLf + ErrMsg
                    Exit Sub
                End If

                'フォームオブジェクト作成待ち
                Dim nLoopCount As Integer = 0
                ' Same polling as the sales ledger branch, waiting on C_SIRDAI_PGID instead.
                Do
                    Call System.Threading.Thread.Sleep(100)
                    nRtn = ReadPgHandle(C_SIRDAI_PGID, ErrMsg)
                    Select Case nRtn
                        Case 0
                            Exit Do

                        Case 15
                            nLoopCount = nLoopCount + 1
                            If nLoopCount > 50 Then
                                Exit Do
                            End If

                        Case Else
                            Exit Sub

                    End Select
                Loop
            End If

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            ' Every exit, including the early ones for total rows and already-open ledgers, passes
            ' through here and re-enables the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' 起動PGテーブルのHWNDを取得する処理です。
    ''' </summary>
    ''' <param name="PI_PgId">PGID</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:取得成功、15:データなし、-1以下:エラー終了</returns>
    ''' <remarks>起動PGテーブルに自PGIDが登録されていれば、
    ''' そのデータのHWNDを取得する処理
    ''' </remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when a matching row exists, 15 when the query reports Inv (no row yet) and
        ' -255 on errors; the HWND value itself is never read.
        Dim nRet As Com01Def.Com01Err
        Dim strSql As String
        Dim typDs As DataSet = Nothing
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            ' The ID is trimmed before the empty check, so an ID made only of spaces counts as
            ' missing.
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            'SQL文の編集
            strSql = ""
            ' Only rows with a non-zero window handle for this program, terminal and company
            ' count; single quotes in each value are doubled inside the SQL literals.
            strSql += "SELECT HWND FROM C14_ACTIVE_PG "
            strSql += " WHERE"
            strSql += "   HWND <> 0 AND "
            strSql += "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql += "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSql += "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'データセットを初期化
            typDs = New DataSet

            'SQL実行
            nRet = FK01.gcnnMain.ExecuteAdapter(strSql, typDs, "")
            If nRet < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf nRet = Com01Def.Com01Err.Inv Then
                nRtn = 15
                Exit Try
            End If

            nRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                        vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            ' The message is shown here and then cleared, so the caller's ErrMsg stays empty and
            ' is not displayed a second time.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try

        Return nRtn

    End Function
    'ReadPgHandle　ここまで


#Region "印刷処理"
    ''' <summary>
    ''' 印刷処理　画面／EXCEL＿いっしょ
    ''' </summary>
    ''' <returns>0=正常 -1以下=エラー・処理中止</returns>
    ''' <remarks></remarks>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        ' idx is still 0 while the page header is written, so those placeholders fill their own
        ' design positions.
        Dim idx As Integer
        Dim ErrMsg As String = ""
        Dim dt As DataTable
        Dim nRtn As Integer = -255
        Dim strGroupCd As String = ""

        Try

            ' The printed rows come from m_ds as built by the last search, not from the grid.
            dt = m_ds.Tables(0)

            With XlsxReport1

                'DBから読み込んだデータを印字する。
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                'オープン
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_XLS_SHEET_NM)
                .Report.File()

                'レイアウト出力前処理
                .Page.Start(m_Design_ShtNm, "1")
                'シート番号指定、ページ範囲指定
                .Page.Repeat(1, m_Design_PageRow)

                ' Header cells for the first page; KaiPage writes the same set after every
                ' Page.Next.
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                    .Cell("**コードタイトル", 0, idx).Value = "請求先コード"
                    .Cell("**略名タイトル", 0, idx).Value = "請求先略名"
                    .Cell("**売上仕入タイトル", 0, idx).Value = "売上額"
                    .Cell("**入金支払タイトル", 0, idx).Value = "入金額"
                    .Cell("**残高タイトル", 0, idx).Value = "売掛残高"

                    If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                        .Cell("**タイトル", 0, idx).Value = "請求先売掛月次元帳"
                    Else
                        .Cell("**タイトル", 0, idx).Value = "請求先前受月次元帳"
                    End If
                Else
                    .Cell("**コードタイトル", 0, idx).Value = "支払先コード"
                    .Cell("**略名タイトル", 0, idx).Value = "支払先略名"
                    .Cell("**売上仕入タイトル", 0, idx).Value = "仕入額"
                    .Cell("**入金支払タイトル", 0, idx).Value = "支払額"
                    .Cell("**残高タイトル", 0, idx).Value = "買掛残高"

                    ' On the payment side the title depends on whether the kind is ShaKake; any
                    ' other kind uses the prepayment title.
                    If m_Joken.VoucherKind = VoucherKind.ShaKake Then
                        .Cell("**タイトル", 0, idx).Value = "支払先買掛月次元帳"
                    Else
                        .Cell("**タイトル", 0, idx).Value = "支払先前払月次元帳"
                    End If
                End If

                'EXCEL出力時のみ改シート名が必要(改シート名を設定)
                If PI_ForExcel = True Then
                    If m_Joken.KaiPage = True Then
                        .Cell("**エクセル出力時改シート名", 0, 0).Value = Trim(dt.Rows(0).Item("CD_INV").ToString) & " " & Trim(dt.Rows(0).Item("RM_INV").ToString)
                    Else
                        .Cell("**エクセル出力時改シート名", 0, 0).Value = C_XLS_SHEET_NM
                    End If
                End If

                ' Row offset within the current page, shared with KaiPage and PrintKeisen.
                m_xlsOutRowCount = 0
                For intLoop As Integer = 0 To dt.Rows.Count - 1

                    ' With KaiPage set, a change of CD_INV forces a new page, except on the first
                    ' row and on the last row, the grand total, whose CD_INV is empty. Otherwise
                    ' KaiPage breaks only when the page is full: with start row 7 and 39 page
                    ' rows, nIdx reaches 39 when the offset is 32, so 32 records fit per page.
                    If intLoop <> 0 And intLoop <> dt.Rows.Count - 1 _
                    AndAlso strGroupCd <> CStr(dt.Rows(intLoop).Item("CD_INV")) _
                    And m_Joken.KaiPage Then
                        Call KaiPage(CStr(dt.Rows(intLoop).Item("CD_INV")).Trim, CStr(dt.Rows(intLoop).Item("RM_INV")).Trim, True, PI_ForExcel)
                    Else
                        Call KaiPage(CStr(dt.Rows(intLoop).Item("CD_INV")).Trim, CStr(dt.Rows(intLoop).Item("RM_INV")).Trim, False, False)
                    End If

                    ' Each record is written m_xlsOutRowCount rows below the placeholder cells.
                    idx = m_xlsOutRowCount

                    '表示書式適用
                    .Cell("**売上仕入額", 0, idx).Attr.Format = "#,##0"
                    .Cell("**入金支払額", 0, idx).Attr.Format = "#,##0"
                    .Cell("**残高", 0, idx).Attr.Format = "#,##0"
                    .Cell("**消込額", 0, idx).Attr.Format = "#,##0"
                    .Cell("**未消込額", 0, idx).Attr.Format = "#,##0"

                    .Cell("**コード", 0, idx).Value = dt.Rows(intLoop).Item("CD")
                    .Cell("**略名", 0, idx).Value = dt.Rows(intLoop).Item("RM")
                    .Cell("**月度", 0, idx).Value = dt.Rows(intLoop).Item("MONTH")
                    .Cell("**期間", 0, idx).Value = dt.Rows(intLoop).Item("KIKAN")
                    .Cell("**売上仕入額", 0, idx).Value = dt.Rows(intLoop).Item("URISIR_KIN")
                    If dt.Rows(intLoop).Item("NYKSHA_KIN").ToString.Trim <> "" Then
                        ' The sign is flipped as in ShowData, and an empty value on an
                        ' opening-balance row is left blank.
                        .Cell("**入金支払額", 0, idx).Value = CDec(dt.Rows(intLoop).Item("NYKSHA_KIN")) * -1
                    End If
                    .Cell("**残高", 0, idx).Value = dt.Rows(intLoop).Item("ZANDAKA")
                    .Cell("**消込額", 0, idx).Value = dt.Rows(intLoop).Item("KESHI_KIN")
                    .Cell("**未消込額", 0, idx).Value = dt.Rows(intLoop).Item("MIKESHI_KIN")

                    If (CInt(dt.Rows(intLoop).Item("TOTAL_FL")) = enmTotal_Fl.Total) Or (CInt(dt.Rows(intLoop).Item("TOTAL_FL")) = enmTotal_Fl.Toksk_Total) Then
                        Dim nidx As Integer
                        ' Total rows are made bold across all design columns. For the first record
                        ' of a page, nidx is 7 + 0 - 1 = 6 and the range covers one row, since
                        ' m_Design_Rows is 1.
                        nidx = m_Design_StartRow + m_xlsOutRowCount - 1
                        .Pos(1, nidx, m_Design_Cols, nidx + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

                    End If

                    ' Borders are drawn before the offset advances, so PrintKeisen computes the
                    ' same row as the bold range above.
                    If PrintKeisen() < 0 Then
                        Exit Try
                    End If
                    m_xlsOutRowCount += m_Design_Rows

                    ' Remembers the code for the page-break test on the next record.
                    strGroupCd = CStr(dt.Rows(intLoop).Item("CD_INV"))

                    'bar更新
                    Call m_frmSyori.CountUp(0)

                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next intLoop

                'ページの後処理
                .Page.End()
                .Report.End()
            End With
            nRtn = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            Try
                ' Ends the page and the report again on every path, so a failure mid-report still
                ' closes them; errors from these calls are ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn

    End Function

    ''' <summary>
    ''' 改ページの編集関数
    ''' </summary>
    ''' <param name="PI_GroupCd">コード</param>
    ''' <param name="PI_GroupRm">略名</param>
    ''' <param name="PI_MustKaiPage">改ページを無条件に行う場合Trueを指定　データが追加された場合は必ずTrue</param>
    ''' <param name="PI_ReplaceKaiSheetNm">エクセル出力で改シートの名前を書き換える場合にTrue</param>
    ''' <returns>改ページした場合 True</returns>
    ''' <remarks></remarks>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, ByVal PI_MustKaiPage As Boolean, _
                             ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        Dim nRtn As Boolean = False
        Dim nIdx As Integer

        ' Absolute design row of the next record: the page offset plus the start row.
        nIdx = m_xlsOutRowCount + m_Design_StartRow

        With XlsxReport1
            ' Breaks when forced, when the next record would start at or beyond the page's last
            ' row, or when a record taller than one row would run past it.
            If PI_MustKaiPage = True Or nIdx >= Me.m_Design_PageRow Or _
                                        nIdx + (m_Design_Rows - 1) > m_Design_PageRow Then
                ' After Page.Next the header placeholders of the new page are empty, so the same
                ' header values as in PrintData are written again.
                .Page.Next(True)

                'コマンド実行後の処理
                'シート番号指定、ページ範囲指定
                .Page.Repeat(1, m_Design_PageRow)

                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                    .Cell("**コードタイトル", 0, 0).Value = "請求先コード"
                    .Cell("**略名タイトル", 0, 0).Value = "請求先略名"
                    .Cell("**売上仕入タイトル", 0, 0).Value = "売上額"
                    .Cell("**入金支払タイトル", 0, 0).Value = "入金額"
                    .Cell("**残高タイトル", 0, 0).Value = "売掛残高"

                    If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                        .Cell("**タイトル", 0, 0).Value = "請求先売掛月次元帳"
                    Else
                        .Cell("**タイトル", 0, 0).Value = "請求先前受月次元帳"
                    End If
                Else
                    .Cell("**コードタイトル", 0, 0).Value = "支払先コード"
                    .Cell("**略名タイトル", 0, 0).Value = "支払先略名"
                    .Cell("**売上仕入タイトル", 0, 0).Value = "仕入額"
                    .Cell("**入金支払タイトル", 0, 0).Value = "支払額"
                    .Cell("**残高タイトル", 0, 0).Value = "買掛残高"

                    If m_Joken.VoucherKind = VoucherKind.ShaKake Then
                        .Cell("**タイトル", 0, 0).Value = "支払先買掛月次元帳"
                    Else
                        .Cell("**タイトル", 0, 0).Value = "支払先前払月次元帳"
                    End If
                End If

                '改シートの場合、コードと略名をシート名にセット
                If PI_ReplaceKaiSheetNm = True Then
                    ' Only Excel output with KaiPage renames the sheet, using the code and name of
                    ' the record that caused the break.
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupCd & " " & PI_GroupRm
                End If

                ' Records on the new page start again at offset 0.
                m_xlsOutRowCount = 0

                nRtn = True

            End If
        End With

        Return nRtn
    End Function
    'KaiPage　ここまで

    ''' <summary>
    ''' レイアウト罫線印刷処理
    ''' </summary>
    ''' <returns>0=正常 -1=エラー</returns>
    ''' <remarks></remarks>
    Private Function PrintKeisen() As Integer

        Dim ErrMsg As String = ""
        Dim nRtn As Integer = -255
        Dim keisenStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
        Dim sEndColumn As Integer
        Dim sStartColumn As Integer = 1
        Dim sStartRow As Integer
        Dim sEndRow As Integer

        Try
            With XlsxReport1

                ' Same row formula as the bold range in PrintData: for offset 0 the box spans row
                ' 6 to row 6 and columns 1 to 1 + 9 - 1 = 9.
                sStartRow = m_Design_StartRow + m_xlsOutRowCount - 1
                sEndColumn = sStartColumn + m_Design_Cols - 1
                sEndRow = sStartRow + (m_Design_Rows - 1)
                ' Thin Gray15 lines: right edges inside the block, then the top of the first row,
                ' the bottom of the last row, the left of the first column and the right of the
                ' last column.
                .Pos(sStartColumn, sStartRow, sEndColumn, sEndRow).Attr.LineRight(keisenStyle, AdvanceSoftware.VBReport.xlColor.Gray15)
                '複数行罫線に対応
                .Pos(sStartColumn, sStartRow, sEndColumn, sStartRow).Attr.LineTop(keisenStyle, AdvanceSoftware.VBReport.xlColor.Gray15)
                .Pos(sStartColumn, sEndRow, sEndColumn, sEndRow).Attr.LineBottom(keisenStyle, AdvanceSoftware.VBReport.xlColor.Gray15)
                .Pos(sStartColumn, sStartRow, sStartColumn, sEndRow).Attr.LineLeft(keisenStyle, AdvanceSoftware.VBReport.xlColor.Gray15)
                .Pos(sEndColumn, sStartRow, sEndColumn, sEndRow).Attr.LineRight(keisenStyle, AdvanceSoftware.VBReport.xlColor.Gray15)

            End With

            nRtn = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                 New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & _
                 New StackTrace().GetFrame(0).GetMethod().Name

            Exit Try
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function
    'PrintKeisen　ここまで

    ''' <summary>
    ''' reportセルエラーイベント(必要なし)
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">発生したイベントパラメータ</param>
    ''' <remarks>
    ''' xlsxreport.Error
    ''' </remarks>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report cell errors are handed to Com02_JudgeVBReportError together with the report
        ' object.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
#End Region


#Region "iniファイル読み書き"
    ''' <summary>
    ''' iniファイル読込み処理
    ''' </summary>
    ''' <returns>0=正常 -1=エラー</returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer

        ' Runs after m_Joken.Initialize; a value that fails to convert throws, and the settings
        ' after it keep their initialized values.
        Dim ErrMsg As String = ""
        Dim strIniReadBuff As String = ""
        Dim nRtn As Integer = -255

        Try

            '税表示
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", strIniReadBuff) = 0 Then
                ' The stored value is the combo index written by WriteIni, converted to an integer
                ' and assigned as the tax method.
                m_Joken.ZeiSyutuHou = CInt(strIniReadBuff)
            End If

            '除外金額
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strIniReadBuff) = 0 And strIniReadBuff = "0" Then
                m_Joken.Jogai_Hassei0 = False
            Else
                m_Joken.Jogai_Hassei0 = True
            End If
            ' Exclusions for zero opening and zero closing balance default to off; only a stored
            ' "1" turns them on.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", strIniReadBuff) = 0 And strIniReadBuff = "1" Then
                m_Joken.Jogai_StartZan0 = True
            Else
                m_Joken.Jogai_StartZan0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", strIniReadBuff) = 0 And strIniReadBuff = "1" Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strIniReadBuff) = 0 And strIniReadBuff = "0" Then
                m_Joken.Jogai_All0 = False
            Else
                m_Joken.Jogai_All0 = True
            End If


            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", strIniReadBuff) = 0 Then
                ' The stored text is converted to a JisyaSyuturyoku value; when the key cannot be
                ' read, Include is used.
                m_Joken.SelfIssue = CType(strIniReadBuff, JisyaSyuturyoku)
            Else
                m_Joken.SelfIssue = JisyaSyuturyoku.Include
            End If

            '請求先ごとに改ページするか

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage", strIniReadBuff) = 0 And strIniReadBuff = "1" Then
                m_Joken.KaiPage = True
            Else
                m_Joken.KaiPage = False
            End If

            nRtn = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn

    End Function
    'ReadIni　ここまで

    ''' <summary>
    ''' iniファイルへの書込み
    ''' </summary>
    ''' <returns>0=正常 -1=エラー</returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer

        Dim ErrMsg As String = ""
        Dim nRtn As Integer = -255

        Try
            ' Stores the combo index, not the enum value; ReadIni reads it back into ZeiSyutuHou.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ZeiSyutuHou", cboZeiSyutuHou.SelectedIndex)

            '除外金額
            If m_Joken.Jogai_Hassei0 = True Then
                ' Flags are written as "1" or "0", the values ReadIni tests for.
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            If m_Joken.Jogai_StartZan0 = True Then
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If
            If m_Joken.Jogai_EndZan0 = True Then
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If
            If m_Joken.Jogai_All0 = True Then
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            ' The self-issue choice is written as its enum value, which ReadIni converts back with
            ' CType.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jisya", m_Joken.SelfIssue)

            If m_Joken.KaiPage = True Then
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage", "1")
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "KaiPage", "0")
            End If

            nRtn = 0
        Catch ex As Exception
            ErrMsg = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & _
                     vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
            Exit Try
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function
    'WriteIni　ここまで
#End Region

#Region "構造体定義"
    ''' <summary>
    ''' 計行の情報を保持する構造体
    ''' </summary>
    Public Structure KeiStruct
        Public DataType As String
        Public TaxProcFl As FKDef.genmTaxProcFl
        Public DataNo As Integer
        Public KeiNm As String
        Public TokskCd As String
        Public TokskNm1 As String
        Public TokskNm2 As String
        Public TokskRm As String
        Public SeqskCd As String
        Public UriZei As Decimal
        Public UriKin As Decimal
        Public UriZeiOff As Decimal
        Public UriZeikomi As Decimal
        Public MaeZei As Decimal
        Public MaeKin As Decimal
        Public MaeZeiOff As Decimal
        Public MaeZeikomi As Decimal
        Public GenZei As Decimal
        Public GenKin As Decimal
        Public GenZeiOff As Decimal
        Public GenZeikomi As Decimal
        Public KesiYmd As String
        Public ExistOtherKesiYmd As Boolean
        Public MiKesiKin As Decimal
        Public UriNykKin As Decimal
        Public MaeNykKin As Decimal
        Public MaeFuriNykKin As Decimal
        Public UriStartZan As Decimal
        Public UriCurrentZan As Decimal
        Public MaeStartZan As Decimal
        Public MaeCurrentZan As Decimal
        Public Genkake_Fl As Integer
        Public Nyuden_Syu_FL As Integer
        Public LineSu As Integer

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <param name="PI_IsDenKei">伝票計の場合 True</param>
        ''' <param name="PI_dataRow">データ行</param>
        ''' <param name="PI_UriStartZan">売掛初期残</param>
        ''' <param name="PI_MaeStartZan">前受初期残</param>
        Public Sub Initialize(ByVal PI_IsDenKei As Boolean, ByRef PI_dataRow As DataRow, ByVal PI_UriStartZan As Decimal, ByVal PI_MaeStartZan As Decimal)
            ' Every field is reset first, so a reused instance carries nothing over from its
            ' previous row.
            DataType = ""
            TaxProcFl = FKDef.genmTaxProcFl.SeiqSoto
            DataNo = 0
            KeiNm = ""
            TokskCd = ""
            TokskNm1 = ""
            TokskNm2 = ""
            TokskRm = ""
            SeqskCd = ""
            UriZei = 0
            UriKin = 0
            UriZeiOff = 0
            UriZeikomi = 0
            MaeZei = 0
            MaeKin = 0
            MaeZeiOff = 0
            MaeZeikomi = 0
            GenZei = 0
            GenKin = 0
            GenZeiOff = 0
            GenZeikomi = 0
            KesiYmd = ""
            ExistOtherKesiYmd = False
            MiKesiKin = 0
            UriNykKin = 0
            MaeNykKin = 0
            MaeFuriNykKin = 0
            UriStartZan = 0
            UriCurrentZan = 0
            MaeStartZan = 0
            MaeCurrentZan = 0
            Genkake_Fl = 0
            Nyuden_Syu_FL = 0
            LineSu = 0

            ' Slip total: type, tax flag, slip number and the two flags come from the row. A
            ' DATA_TYPE of "5" names it a sales slip, and any other type, including the empty type
            ' left when the row is Nothing, names it a receipt slip.
            If PI_IsDenKei Then
                If PI_dataRow IsNot Nothing Then
                    DataType = CStr(PI_dataRow("DATA_TYPE"))
                    TaxProcFl = CType(CInt(PI_dataRow("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                    DataNo = CInt(PI_dataRow("DATA_NO"))
                    Genkake_Fl = CInt(PI_dataRow("GENKAKE_FL"))
                    Nyuden_Syu_FL = CInt(PI_dataRow("NYUDEN_SYU_FL"))
                End If
                If DataType = "5" Then
                    KeiNm = "売上伝票"
                Else
                    KeiNm = "入金伝票"
                End If
                ' Opening balances are kept only for slip totals; customer totals leave them at
                ' zero.
                UriStartZan = PI_UriStartZan
                MaeStartZan = PI_MaeStartZan
            Else
                ' Customer total: codes and names are trimmed, and TOKSK_RM fills both KeiNm and
                ' TokskRm.
                If PI_dataRow IsNot Nothing Then
                    TokskCd = Trim(CStr(PI_dataRow("TOKSK_CD")))
                    SeqskCd = Trim(CStr(PI_dataRow("SEQSK_CD")))
                    TaxProcFl = CType(CInt(PI_dataRow("TAX_PROC_FL")), FKDef.genmTaxProcFl)
                    KeiNm = Trim(CStr(PI_dataRow("TOKSK_RM")))
                    TokskNm1 = Trim(CStr(PI_dataRow("TOKSK_NM1")))
                    TokskNm2 = Trim(CStr(PI_dataRow("TOKSK_NM2")))
                    TokskRm = Trim(CStr(PI_dataRow("TOKSK_RM")))
                End If
            End If
        End Sub
    End Structure
#End Region

#Region "列挙体定義"
    ''' <summary>
    ''' ステータス定義
    ''' </summary>
    ''' <remarks>
    ''' 現在のフォームの表示状況のステータスを定義します
    ''' </remarks>
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Values passed to SubChangeMode and stored in m_mode.
        ''' </summary>
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum


    ''' <summary>
    ''' スプレッドデータ部に設定する列の
    ''' 列ヘッダー文字、表示フォーマット設定制御を行う列挙体
    ''' Colは左から、値は０から始まる
    ''' <remarks>列ヘッダー文字、表示フォーマット設定時に使用します。</remarks>
    ''' </summary>
    Private Enum enmCol1 As Integer
        ''' <summary>
        ''' Column indexes of the grid; ShowData applies styles by ranges of these values and
        ''' SetSpdDefine hides Cd_Inv and Meisai_Fl by them.
        ''' </summary>
        Cd = 0
        Rm = 1
        Month = 2
        Kikan = 3
        UriSir_Kin = 4
        NyuSha_Kin = 5
        ZanKin = 6
        Keshi_Kin = 7
        MiKeshi_Kin = 8
        Cd_Inv = 9
        Meisai_Fl = 10
        ListEnd = 11
    End Enum

    ''' <summary>
    ''' 集計行区分の定義
    ''' </summary>
    Private Enum enmTotal_Fl As Integer
        '通常（請求先）
        Normal = 0
        '前残（請求先）
        Zenzan = 1
        '請求先集計
        Toksk_Total = 2
        '全体集計
        Total = 3
    End Enum

#End Region

#Region "スプレッド定数定義"
    ''' <summary>
    ''' Style names registered by SetSpdDefine and applied by ShowData; both must use the same
    ''' constants.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"

#End Region

#Region "共通用定数定義"
    Private Const C_SPD_ROWS As Integer = 1

    '共通用定数 :得意先元帳
    Private Const C_URIDAI_PGID As String = "LU31"
    ''' <summary>
    ''' Combined with the executable directory in the constructor to give the path started on
    ''' double-click.
    ''' </summary>
    Private Const C_URIDAI_EXENAME As String = "FkHb_LU31.exe"

    '共通用定数 :仕入先元帳
    Private Const C_SIRDAI_PGID As String = "LS31"
    ''' <summary>
    ''' The purchase ledger executable, started when the payment-side ledger is double-clicked.
    ''' </summary>
    Private Const C_SIRDAI_EXENAME As String = "FkHb_LS31.exe"

    '共通用定数 :月次元帳
    Private Const C_XLS_SHEET_NM As String = "月次元帳"
    'エクセルレイアウトデータ開始、終了ファイル、印刷行数
    'Excel出力デザイン開始行数セット
    Private Const C_DSN_START_ROW As Integer = 7
    'Excel出力デザイン印刷行数(行数定数)
    Private Const C_DSN_ROWS As Integer = 1
    'Excel出力デザインページ行数セット
    Private Const C_DSN_PAGEROW As Integer = 39
    'Excel出力デザイン印刷列数セット
    Private Const C_DSN_COLS As Integer = 9

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"
#End Region

#Region "メンバー変数定義"
    ''' <summary>
    ''' Last mode set by SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode                        ''フォームの表示モード

    'データセット
    Private m_ds As DataSet                         'データセット
    ''' <summary>
    ''' Written by GetData and read by SetData_FromRendo; the same three fields serve the billing
    ''' and payment ledgers.
    ''' </summary>
    Private m_ds_UriSirKeshi As DataSet             '請求集計データ(請求)／仕入集計データ(仕入)
    Private m_ds_NykSha As DataSet                  '入金集計データ(請求)／支払集計データ(仕入)
    Private m_dsZan As DataSet                      '売掛残高データ(請求)／買掛残高データ(仕入)

    '請求データの請求先情報をセットする変数
    Private m_dt As DataTable = Nothing

    ''' <summary>
    ''' Permission levels read in the constructor for the two ledger programs that double-click can
    ''' start.
    ''' </summary>
    Private m_nKyokaKbn_UriDai As Integer         '許可区分
    Private m_nKyokaKbn_SirDai As Integer         '許可区分

    '起動するＰＧの実行パスを保持する
    Private m_exePath_UriDai As String            '呼出し画面のフルパス
    Private m_exePath_SirDai As String            '呼出し画面のフルパス

    'プリント条件文字列を保持
    Private m_prtJoken As New System.Text.StringBuilder

    ''' <summary>
    ''' Reset to 0 by PrintCommon before each print.
    ''' </summary>
    Private m_outPageCount As Integer       'エクセル印字上の改ページカウント
    ''' <summary>
    ''' Offset of the next record within the current page; advanced by PrintData and reset by
    ''' KaiPage on each new page.
    ''' </summary>
    Private m_xlsOutRowCount As Integer     'エクセルに出力した行数
    Public m_ExcelTemplateNm As String       'デザインテンプレート名を保持
    ''' <summary>
    ''' Layout values copied from the C_DSN constants by PrintCommon and read while printing.
    ''' </summary>
    Private m_Design_StartRow As Integer    'Excel出力デザイン開始行数セット
    Private m_Design_Rows As Integer        'Excel出力デザイン行MAX数セット
    Private m_Design_Cols As Integer        'Excel出力デザイン列数セット
    Private m_Design_PageRow As Integer     'Excel出力デザインページ行数セット
    Private m_Design_ShtNm As String        'Excel出力シート名セット

#End Region

End Class
'MonthlyLedgerForm　ここまで
