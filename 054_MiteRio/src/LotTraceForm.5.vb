' Validates the lot-trace search inputs, switches the form between its initial, error and display
' modes, and exports the traced results held in the spdMain grid. SubChangeMode decides which
' function-key buttons are usable and where focus lands. SubF11Syori and PrintCommon both rebuild
' the printed condition text in the shared m_prtJoken from the stored conditions in m_Joken.
' SubF11Syori hands the grid straight to SetExceDirectOut, while PrintCommon sets the design-sheet
' layout fields and calls PrintData, which fills the report template one grid sheet at a time. The
' progress form m_frmSyori is created in PrintCommon, driven and polled for cancellation in
' PrintData, and closed either on success or in the cleanup of SubF11Syori.
Option Explicit On

Imports System.Text
Imports System.Windows.Forms

Partial Public Class LotTraceForm
    Inherits FRM_COM01_001

#Region "共通定数"

#End Region

    ''' <summary>
    ''' 項目チェック
    ''' </summary>
    ''' <returns>-1:エラー 0:正常</returns>
    Private Function FncErrCheck() As Integer

        ' A non-empty strErr when Finally runs causes a message box, so it also serves as the
        ' error flag for this function.
        Dim strErr As String = ""

        Try
            ' -255 is returned on every failure path, whether a validation error or an exception;
            ' only reaching the end of the Try sets 0.
            FncErrCheck = -255

            ' Select Case True runs the first Case that is True. With trace-back or trace-forward
            ' checked, the product code is required; with any other trace choice, the LotNo is
            ' required instead.
            Select Case True
                Case radTrace_B.Checked, radTrace_F.Checked
                    If Trim(txtHinCd.Text) = "" Then
                        ' Focus moves to the offending field so the user can correct it right
                        ' after dismissing the message.
                        ActiveControl = txtHinCd
                        strErr = "商品ｺｰﾄﾞを入力してください"
                    End If
                Case Else
                    If Trim(txtLotNo.Text) = "" Then
                        ActiveControl = txtLotNo
                        strErr = "LotNoを入力してください"
                    End If
            End Select

            ' The period check runs only when the required field passed, so at most one message is
            ' shown per call.
            If strErr = "" Then
                ' The range is checked only when both ends are filled; a single open end is
                ' accepted.
                If Trim(txtKikanFr.Text) <> "" And _
                   Trim(txtKikanTo.Text) <> "" Then
                    ' The comparison is on text, not numbers. Equal-width digit strings order
                    ' correctly ("0120" < "0305"), but unequal widths do not ("9" > "10").
                    If txtKikanFr.Text > txtKikanTo.Text Then
                        ActiveControl = txtKikanTo
                        strErr = "期間の範囲指定が不正です"
                    End If
                End If
            End If

            If strErr <> "" Then
                ' The form is re-enabled and the cursor reset here in case the caller disabled it
                ' before validating.
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' strErr is cleared so Finally does not show the same message a second time; Exit
                ' Try leaves the result at -255.
                strErr = ""
                Exit Try
            End If

            FncErrCheck = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method that created it, so the message names this
            ' form's type and this method, not the callee that threw.
            Dim sf As New StackTrace()
            strErr = ex.Message + vbCrLf + vbCrLf + _
                     sf.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + _
                     sf.GetFrame(0).GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' モード変更
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' blnTreeUse is always True, so the test below holds exactly when radTrace_Tree is
        ' checked.
        Dim blnTreeUse As Boolean = True
        Dim strErr As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.InitErr

                    ' InitErr hides the input panel and leaves F5 to F11 unusable.
                    pnl1.Visible = False

                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    ' Init shows the input panel, keeps F5 to F11 unusable and puts focus on the
                    ' forward-trace option.
                    pnl1.Visible = True

                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ActiveControl = radTrace_F

                ' Display mode keeps F5 to F10 unusable. F11, which runs the export, is usable
                ' only while pnlTree is not visible.
                Case MyMode.Hyoji

                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    If pnlTree.Visible = True Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    End If

                    If blnTreeUse = radTrace_Tree.Checked Then
                        ' Focus goes to the LotTreeView element chosen by cboOrgLotNo's selected
                        ' index.
                        ActiveControl = LotTreeView(cboOrgLotNo.SelectedIndex)
                    Else
                        spdMain.Visible = True
                        ActiveControl = spdMain
                    End If
                Case Else
                    ' An unrecognised mode only produces a message; no controls change.
                    strErr = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select
            ' The mode is recorded after the Select whichever branch ran, including the
            ' unrecognised case; only an exception skips this assignment.
            m_mode = PI_Mode
        Catch ex As Exception
            Dim sf As New StackTrace()
            strErr = ex.Message + vbCrLf + vbCrLf + _
                     sf.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + _
                     sf.GetFrame(0).GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 指定された画面のHandleを取得
    ''' </summary>
    ''' <param name="PI_PgId">画面ID</param>
    ''' <param name="PO_ErrMsg">エラーｺﾒﾝﾄ</param>
    ''' <returns>-1:エラー 0:正常 1:起動中でない</returns>
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        Dim rtn As Com01Err
        Dim strSQL As String
        Dim dsData As DataSet = Nothing

        Try

            ' The result stays -255 for a blank ID, a failed read or an exception; 15 and 0 are
            ' the only other results.
            ReadPgHandle = -255

            PO_ErrMsg = ""
            ' PI_PgId is ByVal, so trimming it here leaves the caller's string untouched.
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            ' A blank ID is rejected before any SQL is built.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            'SQL文の設定
            strSQL = ""
            ' The query matches rows with a non-zero HWND registered for this program ID, this
            ' terminal (gstrTanmatu) and this company (gstrKaiCd).
            strSQL = strSQL + "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL + " WHERE"
            strSQL = strSQL + "   HWND <> 0 AND "
            ' Each value has its single quotes doubled so it stays inside its SQL string literal;
            ' for example, O'X becomes 'O''X'.
            strSQL = strSQL + "   PG_ID = '" + Replace(PI_PgId, "'", "''") + "' AND "
            strSQL = strSQL + "   TANID = '" + Replace(gstrTanmatu, "'", "''") + "' AND "
            strSQL = strSQL + "   KAISYA_CD = '" + Replace(gstrKaiCd, "'", "''") + "' "
            'クエリー発行
            dsData = New DataSet

            ' A negative status is treated as a read failure with a message; Com01Err.Inv returns
            ' 15 with no message.
            rtn = gcnnMain.ExecuteAdapter(strSQL, dsData, "")
            If rtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf rtn = Com01Err.Inv Then
                ReadPgHandle = 15

                Exit Try
            End If

            ' Any other status returns 0. The dataset rows are not read, so callers learn only the
            ' status, not the handle value.
            ReadPgHandle = 0

        Catch ex As Exception
            Dim sf As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetFrame(0).GetMethod.Name
        Finally
            ' The message is shown here and then cleared, so PO_ErrMsg is always empty on return
            ' and the return code is the only failure signal.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try

    End Function

    ''' <summary>
    ''' F5押下時処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F6押下時処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
    End Sub

    ''' <summary>
    ''' F8押下時処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' F9押下時処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' F10押下時処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
    End Sub

    ''' <summary>
    ''' F11押下時処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErr As String = ""
        Dim strJyoken As String

        Try

            ' With no rows on the active sheet, nothing is exported and only this message is
            ' shown.
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErr = "出力するデータがありません"
                Exit Try
            End If

            ' The form is locked with a wait cursor for the export; Finally restores both on every
            ' path.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            strJyoken = ""
            ' The stored trace kind in m_Joken selects the label written to the operation log; any
            ' other kind logs an empty label.
            Select Case m_Joken.Tuiseki
                Case enmTuiseki.Trace_F
                    strJyoken = "トレースフォワート゛"
                Case enmTuiseki.Trace_B
                    strJyoken = "トレースバック"
                Case enmTuiseki.Trace_FE
                    strJyoken = "トレースフォワード（最終売上先）"
            End Select
            FK01_WriteOpeLog("エクセル", "追跡:" & strJyoken)

            ' Setting Length to 0 empties the shared StringBuilder before it is rebuilt for this
            ' export.
            m_prtJoken.Length = 0

            ' Whether each condition appears depends on the stored m_Joken values, but the text
            ' printed comes from the controls as they are now. AppendLine puts each condition on
            ' its own line.
            Select Case m_Joken.Tuiseki
                Case enmTuiseki.Trace_F
                    If m_Joken.DenBnrCd.Trim <> "" Then
                        m_prtJoken.AppendLine("伝票：" + cboDenpyo.Text + "  ")
                    End If
                    If m_Joken.SoukoCd.Trim <> "" Then
                        m_prtJoken.AppendLine("倉庫：" + txtSoukoCd.Text + " " + lblSoukoNm.Text + "  ")
                    End If
                    ' A period line is written when either bound is set; with only KikanFr filled
                    ' it reads "仕入日：<from>～".
                    If (m_Joken.KikanFr.Trim = "" And m_Joken.KikanTo.Trim = "") = False Then
                        m_prtJoken.AppendLine("仕入日：" + txtKikanFr.Text + "～" + txtKikanTo.Text + "  ")
                    End If
                    If m_Joken.LotNo.Trim <> "" Then
                        m_prtJoken.AppendLine("LotNo：" + txtLotNo.Text + "  ")
                    End If
                    If m_Joken.TorihikiCd.Trim <> "" Then
                        m_prtJoken.AppendLine("仕入先：" + txtTorihikiCd.Text + " " + lblTorihikiRm.Text + "  ")
                    End If
                ' Trace-back writes the same items but labels the period as sales date and the
                ' partner as customer. Trace_FE adds nothing, so m_prtJoken stays empty for it.
                Case enmTuiseki.Trace_B
                    If m_Joken.DenBnrCd.Trim <> "" Then
                        m_prtJoken.AppendLine("伝票：" + cboDenpyo.Text + "  ")
                    End If
                    If m_Joken.SoukoCd.Trim <> "" Then
                        m_prtJoken.AppendLine("倉庫：" + txtSoukoCd.Text + " " + lblSoukoNm.Text + "  ")
                    End If
                    If (m_Joken.KikanFr.Trim = "" And m_Joken.KikanTo.Trim = "") = False Then
                        m_prtJoken.AppendLine("売上日：" + txtKikanFr.Text + "～" + txtKikanTo.Text + "  ")
                    End If
                    If m_Joken.LotNo.Trim <> "" Then
                        m_prtJoken.AppendLine("LotNo：" + txtLotNo.Text + "  ")
                    End If
                    If m_Joken.TorihikiCd.Trim <> "" Then
                        m_prtJoken.AppendLine("得意先：" + txtTorihikiCd.Text + " " + lblTorihikiRm.Text + "  ")
                    End If
            End Select

            ' The grid and the condition text go to SetExceDirectOut, which reports problems
            ' through strErr.
            Call SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strErr)

        Catch ex As Exception

            Dim sf As New StackTrace()
            strErr = ex.Message + vbCrLf + vbCrLf + _
                     sf.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + _
                     sf.GetFrame(0).GetMethod.Name

        Finally

            Try
                ' m_frmSyori is shared with PrintCommon, which leaves it open when PrintData
                ' fails. If a form is still open, it is closed here after FK01_FncToTopGamen is
                ' called with this form's handle, and its own errors are ignored.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            ' These lines are reached on every path, including the empty-grid exit and exceptions,
            ' so the form does not stay disabled.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 共通の帳票印字処理
    ''' </summary>
    ''' <param name="PI_ForExcel">Excel呼出し時 True</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常 -1以外:エラー</returns>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, _
                                   ByRef PO_ErrMsg As String) As Integer


        Dim strWorkPath As String = ""

        Try
            ' The result stays -255 when the template is missing, when PrintData fails or on an
            ' exception.
            PrintCommon = -255

            PO_ErrMsg = ""

            ' PrintData opens this same template path, so this check runs before that open.
            If Com05_CheckFileExist(gstrXlsDirNm + "\" + m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' The progress form must exist before PrintData, which sets its bar range and polls it
            ' for cancellation.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})

            m_frmSyori.SetBarValue(1, 0, 0)

            m_outPageCount = 0

            ' The condition text matches SubF11Syori's but is joined with Append, so all
            ' conditions run on one line separated by two spaces for the single **条件_その他 cell.
            m_prtJoken.Length = 0

            Select Case m_Joken.Tuiseki
                Case enmTuiseki.Trace_F
                    If m_Joken.DenBnrCd.Trim <> "" Then
                        m_prtJoken.Append("伝票：" + cboDenpyo.Text + "  ")
                    End If
                    If m_Joken.SoukoCd.Trim <> "" Then
                        m_prtJoken.Append("倉庫：" + txtSoukoCd.Text + " " + lblSoukoNm.Text + "  ")
                    End If
                    If (m_Joken.KikanFr.Trim = "" And m_Joken.KikanTo.Trim = "") = False Then
                        m_prtJoken.Append("仕入日：" + txtKikanFr.Text + "～" + txtKikanTo.Text + "  ")
                    End If
                    If m_Joken.LotNo.Trim <> "" Then
                        m_prtJoken.Append("LotNo：" + txtLotNo.Text + "  ")
                    End If
                    If m_Joken.TorihikiCd.Trim <> "" Then
                        m_prtJoken.Append("仕入先：" + txtTorihikiCd.Text + " " + lblTorihikiRm.Text + "  ")
                    End If
                Case enmTuiseki.Trace_B
                    If m_Joken.DenBnrCd.Trim <> "" Then
                        m_prtJoken.Append("伝票：" + cboDenpyo.Text + "  ")
                    End If
                    If m_Joken.SoukoCd.Trim <> "" Then
                        m_prtJoken.Append("倉庫：" + txtSoukoCd.Text + " " + lblSoukoNm.Text + "  ")
                    End If
                    If (m_Joken.KikanFr.Trim = "" And m_Joken.KikanTo.Trim = "") = False Then
                        m_prtJoken.Append("売上日：" + txtKikanFr.Text + "～" + txtKikanTo.Text + "  ")
                    End If
                    If m_Joken.LotNo.Trim <> "" Then
                        m_prtJoken.Append("LotNo：" + txtLotNo.Text + "  ")
                    End If
                    If m_Joken.TorihikiCd.Trim <> "" Then
                        m_prtJoken.Append("得意先：" + txtTorihikiCd.Text + " " + lblTorihikiRm.Text + "  ")
                    End If
            End Select

            ' The final-sale-destination trace uses its own design sheet and column count; the
            ' other traces use the main sheet with 16 columns.
            If m_Joken.Tuiseki = enmTuiseki.Trace_FE Then
                m_Design_ShtNm = C_XLS_SHEET_NM_FE
                m_Design_Cols = C_DSN_COLS_FE
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM
                m_Design_Cols = 16
            End If
            ' Output starts at design row 9, and each grid row takes one report row (m_Design_Rows
            ' = 1).
            m_Design_StartRow = 9
            m_Design_Rows = 1

            m_Design_PageRow = C_DSN_PAGEROW

            'データ行の出力
            If PrintData() < 0 Then
                ' PrintData has already shown any message, so PO_ErrMsg stays empty and the
                ' progress form is left open here.
                Exit Try
            End If

            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' On success the progress form is closed and set to Nothing, so the cleanup in
            ' SubF11Syori finds nothing to close.
            m_frmSyori.Close()

            m_frmSyori = Nothing

            PrintCommon = 0

        Catch ex As Exception
            Dim sf As New StackTrace()
            ' There is no Finally in this method, so the exception text is returned in PO_ErrMsg
            ' for the caller to show.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + _
                        sf.GetFrame(0).GetMethod.Name
        End Try

    End Function

#Region "エクセル帳票印字処理"

    ''' <summary>
    ''' エクセル帳票印字処理
    ''' </summary>
    ''' <returns>-1:エラー 0:正常</returns>
    Private Function PrintData() As Integer

        ' When PrintKeisen fails, strErr stays empty, so that failure shows no message from this
        ' function.
        Dim strErr As String = ""

        Dim i As Integer
        Dim intRow As Integer

        Try

            PrintData = -255

            With Me.XlsxReport1

                'プログレスバー
                m_frmSyori.SetBarValue(spdMain.Sheets.Count, 0, 0)

                ' PrintCommon must have set m_Design_ShtNm and m_Design_PageRow before this call,
                ' because Page.Start and Page.Repeat use them.
                .FileName = gstrXlsDirNm + "\" + m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_XLS_SHEET_NM)
                .Report.File()
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)

                ' Both counters restart for each report; m_xlsOutRowCount is the row offset for
                ' every data cell below.
                m_xlsOutRowCount = 0
                m_outPageCount = 0

                'データ行の出力
                For i = 2 To spdMain.Sheets.Count - 1

                    ' Grid sheets 0 and 1 are skipped. Sheet 2 fills the header cells, and each
                    ' later sheet calls KaiPage with its sheet name instead. With fewer than three
                    ' sheets the loop body never runs and the report is ended with no data.
                    If i >= 3 Then
                        Call KaiPage(spdMain.Sheets(i).SheetName)
                    Else
                        Select Case m_Joken.Tuiseki
                            Case enmTuiseki.Trace_F
                                .Cell("**追跡", 0, 0).Value = "トレースフォワート゛"
                                .Cell("**条件_商品", 0, 0).Value = txtHinCd.Text + " " + lblHinRm.Text
                                .Cell("**条件_その他", 0, 0).Value = m_prtJoken.ToString
                            Case enmTuiseki.Trace_B
                                .Cell("**追跡", 0, 0).Value = "トレースバック"
                                .Cell("**条件_商品", 0, 0).Value = txtHinCd.Text + " " + lblHinRm.Text
                                .Cell("**条件_その他", 0, 0).Value = m_prtJoken.ToString
                            Case enmTuiseki.Trace_FE
                                .Cell("**追跡", 0, 0).Value = "トレースフォワート゛（最終売上先）"
                                .Cell("**条件_Lot情報", 0, 0).Value = "LotNo：" + txtLotNo.Text + " Lot連番：" + lblFukumu.Text
                        End Select
                        ' The company code and abbreviated name are written for every trace kind.
                        .Cell("**会社", 0, 0).Value = gstrKaiCd + " " + gstrKaiRyk
                    End If

                    For intRow = 0 To spdMain.Sheets(i).RowCount - 1

                        Dim intR As Integer
                        ' Cells are addressed by marker name plus a row offset; rows 0, 1 and 2 of
                        ' sheet 2 go to offsets 0, 1 and 2.
                        intR = m_xlsOutRowCount
                        '追跡によって対象項目が異なる
                        If m_Joken.Tuiseki = enmTuiseki.Trace_FE Then
                            ' The FE layout reads grid columns 1 to 11 in order.
                            .Cell("**売上日", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 1).Text
                            .Cell("**得意先コード", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 2).Text
                            .Cell("**得意先略名", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 3).Text
                            .Cell("**商品コード", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 4).Text
                            .Cell("**品名", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 5).Text
                            .Cell("**売上伝票No", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 6).Text
                            .Cell("**数量", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 7).Text
                            .Cell("**重量", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 8).Text
                            .Cell("**単", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 9).Text
                            .Cell("**売上単価", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 10).Text
                            .Cell("**売上金額", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 11).Text
                        Else
                            ' The other traces read columns 5 to 21, skip column 10, and take
                            ' LOT連番 from column 6 and LOTNo from column 5.
                            .Cell("**LOT連番", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 6).Text
                            .Cell("**LOTNo", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 5).Text
                            .Cell("**入出庫日", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 7).Text
                            .Cell("**伝票", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 8).Text
                            .Cell("**伝票No", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 9).Text
                            .Cell("**伝区", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 11).Text
                            .Cell("**倉庫略名", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 12).Text
                            .Cell("**入出庫・品名", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 13).Text
                            .Cell("**数量", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 14).Text
                            .Cell("**重量", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 15).Text
                            .Cell("**原", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 16).Text
                            .Cell("**原単価", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 17).Text
                            .Cell("**単", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 18).Text
                            .Cell("**売上単価", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 19).Text
                            .Cell("**賞味期限", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 20).Text
                            .Cell("**備考", 0, intR).Value = spdMain.Sheets(i).Cells(intRow, 21).Text
                        End If

                        '罫線
                        If PrintKeisen() < 0 Then
                            ' A ruling failure ends the report with -255 and no message from here.
                            Exit Try
                        End If

                        ' The offset advances by m_Design_Rows, which PrintCommon set to 1.
                        m_xlsOutRowCount += m_Design_Rows

                    Next

                    'キャンセル
                    m_frmSyori.CountUp(0)
                    ' The bar advances once per sheet, and DoEvents lets the progress form process
                    ' a cancel click before it is checked.
                    Application.DoEvents()

                    '処理中止がクリック
                    If m_frmSyori.CancelClicked = True Then
                        ' Cancelling takes effect only after the current sheet is finished; -255
                        ' is returned.
                        strErr = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                .Page.End()
                .Report.End()

            End With

            PrintData = 0

        Catch ex As Exception

            Dim sf As New StackTrace()
            strErr = ex.Message + vbCrLf + vbCrLf + _
                     sf.GetFrame(0).GetMethod.ReflectedType.ToString + vbCrLf + _
                     sf.GetFrame(0).GetMethod.Name

        Finally

            ' Page and report are ended again on every path, so a run stopped by cancel, a ruling
            ' failure or an exception is closed. Errors from ending a second time after success
            ' are ignored.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function


#End Region

End Class
