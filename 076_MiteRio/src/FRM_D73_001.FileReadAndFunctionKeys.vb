' Reads the payment files in the chosen folder into the spd1 grid, and handles the function keys:
' F5 creates deposit slips, F6 clears the grid and F10 previews a confirmation report. The read
' button runs FncErrCheck, then ReadData, which rebuilds m_ds through GetData, then ShowData,
' which copies each row of m_dtFB into the grid. The progress window m_frmSyori is shared state:
' it is created by the read handler or by PrintCommon and closed in the callers' Finally blocks.
' The functions return 0 on success and -255 otherwise, and each shows its own error message
' instead of throwing.
Option Explicit On

Partial Public Class FRM_D73_001
    Inherits FRM_COM01_001

#Region " 定数・変数の定義 "
    ''' <summary>
    ''' Style names that ShowData assigns to column ranges. The centred text style goes on the
    ''' transfer date, bank code, branch code and account type columns; the currency style goes on
    ''' the amount columns.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"       'スタイル名
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"   'スタイル名

    '帳票出力（テンプレファイルのシート名, 行位置, 列数）
    '依頼人
    Private Const C_XLS_SHEET_NM_irainin_tesu_nasi As String = "FB入金データ確認表１"
    ''' <summary>
    ''' The template has four report layouts. PrintCommon picks one: gunyFB_NYUKIN_SEARCH_SEQSK = 0
    ''' selects the irainin pair, and gunyFB_NYUKIN_TESURYO_AUTO = 0 selects the tesu_nasi sheet of
    ''' that pair.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_irainin_tesu_ari As String = "FB入金データ確認表２"
    '口座
    Private Const C_XLS_SHEET_NM_koza_tesu_nasi As String = "FB入金データ確認表３"
    ''' <summary>
    ''' PrintCommon copies these counts into m_Design_Cols when it selects one of the koza layouts.
    ''' </summary>
    Private Const C_DSN_COLS_koza_tesu_nasi As Integer = 12
    Private Const C_XLS_SHEET_NM_koza_tesu_ari As String = "FB入金データ確認表４"
    Private Const C_DSN_COLS_koza_tesu_ari As Integer = 15

    '帳票デザイン関連の変数(帳票設定)
#End Region

    ''' <summary>
    ''' Wired to btnReadFile.Click. Every Exit Sub below still runs Finally, which closes the
    ''' progress window and re-enables the form, so an early return never leaves the screen locked.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnReadFile.Click
        Dim strErrMsg As String = ""

        Try
            '押下不可なら抜け
            If Me.btnReadFile.Enabled = False Then Exit Sub

            ' The form stays disabled while files are read and rows are shown, so the button
            ' cannot be clicked again mid-read.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'チェック
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            ' The progress window is created only when none is open yet. Its two stages are the
            ' file read and the display; the bar advances once ReadData succeeds.
            If m_frmSyori Is Nothing Then
                '処理中画面表示
                m_frmSyori = New FRM_COM09_001(Me,
                                      True,
                                      New String() {"ファイル読込中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'データ読込
            If ReadData() < 0 Then
                Exit Sub
            End If
            m_frmSyori.SetBarValue(1, 0, 1)

            '画面表示
            If m_dtFB.Rows.Count = 0 Then
                MessageBox.Show("表示するデータはありません",
                            "FB入金インポート")
                Exit Sub
            End If
            ' A failure or cancel inside ShowData has already shown its own message, so this path
            ' just stops. The grid may hold the rows filled before the stop.
            If ShowData() < 0 Then
                Exit Sub
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If m_dtFB.Rows.Count = 0 Then
                Me.SubChangeMode(MyMode.Init)
            Else
                Me.SubChangeMode(MyMode.Init)

                ' The active cell first moves to the first unfrozen column and the view scrolls to
                ' the top left. It then moves back to 0,0 with Nearest positioning, so the sheet
                ' opens scrolled fully left and to the top.
                Me.spd1.ActiveSheet.SetActiveCell(0, Me.spd1.ActiveSheet.FrozenColumnCount)
                Me.spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                Me.spd1.ActiveSheet.SetActiveCell(0, 0)
                Me.spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                ' Result mode is set after the Init reset. The form is refreshed before the editor
                ' opens on cell 0,0, so the grid is drawn before editing starts.
                Me.SubChangeMode(MyMode.Result)
                Me.Refresh()
                Me.ShowEditor(0, 0)
                Me.ActiveControl = spd1
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this handler's type
            ' and method after the exception text. It is shown in Finally, after the progress
            ' window has closed.
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                            objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                            objFrame.GetMethod.Name
        Finally
            ' Errors while closing the progress window are swallowed, so the form is still
            ' re-enabled below.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' The message is shown after the form is re-enabled, so the dialog is not owned by a
            ' disabled window.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        ' Returns 0 only when the folder box is not blank after trimming. For example, "   " trims
        ' to "", so the user is warned and the function returns -255; the caller just exits
        ' because the message is already shown.
        Dim strErrMsg As String = ""
        Dim rtn As Integer = -255

        Try
            'フォルダ指定チェック
            If Me.txtBankFileDir.Text.Trim = "" Then
                'フォルダを指定してください
                MessageBox.Show("フォルダを指定してください",
                                "FB入金インポート",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                ' Exit Try skips the success assignment, so rtn keeps -255.
                Exit Try
            End If

            rtn = 0
        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                            objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                            objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' データ読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadData() As Integer

        ' rtn stays -255 unless GetData returns a value of zero or more.
        Dim strErrMsg As String = ""
        Dim rtn As Integer = -255

        Try

            'データセットを生成
            If m_ds IsNot Nothing Then
                ' Each read disposes the previous DataSet and builds a new one, so tables from an
                ' earlier read cannot mix with this one.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            ' GetData is given the trimmed folder path. On a negative result, any text left in
            ' strErrMsg is shown by Finally.
            If GetData(Me.txtBankFileDir.Text.Trim, m_ds, strErrMsg) < 0 Then
                Exit Try
            End If

            rtn = 0
        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                            objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                            objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Fills spd1_Sheet1 with one row per row of m_dtFB and sets each cell's style and editability.
    ''' It also flags transfer dates outside the allowed input range, then refreshes the totals. It
    ''' returns -255 on an exception or when the user cancels.
    ''' </summary>
    Private Function ShowData() As Integer

        Dim rtn As Integer = -255
        Dim strErrMsg As String = ""
        Dim i As Integer
        Dim blnSyukinbi As Boolean = False

        Try
            ' The allowed input range is read into the FK01 globals. The loop below compares each
            ' transfer date against it.
            Call FK01_GetUnyoInfoOne("", "", "INP_MIN_YMD", FK01.gunyINP_MIN_YMD, "", "", "", "") '入力可能年月日(最適開始日)を取得
            Call FK01_GetUnyoInfoOne("", "", "INP_MAX_YMD", FK01.gunyINP_MAX_YMD, "", "", "", "") '入力可能年月日(最適終了日)を取得
            ' The bar is sized to the row count, and CountUp(1) advances it once per grid row.
            m_frmSyori.SetBarValue(m_dtFB.Rows.Count, 0, 0)

            With Me.spd1_Sheet1
                ' Setting RowCount to 0 first drops the previous rows and their cell states before
                ' the new count is applied.
                .RowCount = 0
                .RowCount = m_dtFB.Rows.Count

                ' Every cell gets the plain text style first, then the listed columns override it.
                ' The caller guarantees at least one row, so .RowCount - 1 is a valid last index.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT   '基本テキスト型
                .Cells(0, ColIdx1.FURI_YMD, .RowCount - 1, ColIdx1.FURI_YMD).StyleName = C_STYLENAME_TEXT_CENTER           '振込日テキスト型
                .Cells(0, ColIdx1.BANK_CD, .RowCount - 1, ColIdx1.BANK_CD).StyleName = C_STYLENAME_TEXT_CENTER '銀行コード
                .Cells(0, ColIdx1.SITEN_CD, .RowCount - 1, ColIdx1.SITEN_CD).StyleName = C_STYLENAME_TEXT_CENTER
                .Cells(0, ColIdx1.KOZA_SYU, .RowCount - 1, ColIdx1.KOZA_SYU).StyleName = C_STYLENAME_TEXT_CENTER '口座種別
                .Cells(0, ColIdx1.FURI_KIN, .RowCount - 1, ColIdx1.FURI_KIN).StyleName = C_STYLENAME_CURRENCY             '金額型
                .Cells(0, ColIdx1.TESU_KIN, .RowCount - 1, ColIdx1.TESU_KIN).StyleName = C_STYLENAME_CURRENCY             '金額型
                .Cells(0, ColIdx1.NEBI_KIN, .RowCount - 1, ColIdx1.NEBI_KIN).StyleName = C_STYLENAME_CURRENCY             '金額型
                .Cells(0, ColIdx1.NYU_TOTAL_KIN, .RowCount - 1, ColIdx1.NYU_TOTAL_KIN).StyleName = C_STYLENAME_CURRENCY             '金額型
                .Cells(0, ColIdx1.KAISYU_KIN, .RowCount - 1, ColIdx1.KAISYU_KIN).StyleName = C_STYLENAME_CURRENCY             '金額型
                .Cells(0, ColIdx1.SA_KIN, .RowCount - 1, ColIdx1.SA_KIN).StyleName = C_STYLENAME_CURRENCY             '金額型

                ' i is the grid row. It moves in step with r because every data row is written.
                i = 0
                For r As Integer = 0 To m_dtFB.Rows.Count - 1
                    ' Each row is first made uneditable and skipped across all columns, then
                    ' TESU_KIN and NEBI_KIN are reopened. That order matters, because the later
                    ' SetCellState calls override the whole-row state.
                    Dim dr As DataRow = m_dtFB.Rows(r)

                    'スキップおよび編集できないセルであることを示す
                    SetCellState(spd1_Sheet1, i, 0, i, .ColumnCount - 1, genmCellState.UnEditable_Skip)

                    '編集セル設定
                    SetCellState(spd1_Sheet1, i, ColIdx1.TESU_KIN, genmCellState.Editable_NoSkip)
                    SetCellState(spd1_Sheet1, i, ColIdx1.NEBI_KIN, genmCellState.Editable_NoSkip)

                    '得意先コード
                    .Cells(i, ColIdx1.TOKSK_CD).Text = CStr(dr("TOKSK_CD")).Trim
                    ' A blank customer code leaves that cell editable so the user can enter one.
                    ' Such rows get no target check box.
                    If CStr(dr("TOKSK_CD")).Trim = "" Then
                        SetCellState(spd1_Sheet1, i, ColIdx1.TOKSK_CD, genmCellState.Editable_NoSkip)
                    End If

                    '得意先名 検索に失敗した場合は空白 スプレッドに登録している
                    .Cells(i, ColIdx1.TOKSK_NM).Text = CStr(dr("TOKSK_NM")).Trim

                    ' Only rows with a customer code get a check box. It is ticked when TAISYO_FL
                    ' equals 1; for example, 0 or 2 leaves it unticked.
                    If CStr(dr("TOKSK_CD")).Trim <> "" Then
                        .Cells(i, ColIdx1.TAISYO_FL).StyleName = C_STYLENAME_CHECK
                        SetCellState(spd1_Sheet1, i, ColIdx1.TAISYO_FL, genmCellState.Editable_NoSkip)
                        .Cells(i, ColIdx1.TAISYO_FL).Value = (CInt(dr("TAISYO_FL")) = 1)
                    End If

                    ' The formatted date is for display only. The range check below uses the raw
                    ' trimmed FURI_YMD string.
                    .Cells(i, ColIdx1.FURI_YMD).Text = Com06_DayFmt(CStr(dr("FURI_YMD")).Trim)

                    '振込日が入力月範囲外の時
                    If (FK01.gunyINP_MIN_YMD.Trim <> "" AndAlso CStr(dr("FURI_YMD")).Trim < FK01.gunyINP_MIN_YMD.Trim) OrElse (FK01.gunyINP_MAX_YMD.Trim <> "" AndAlso FK01.gunyINP_MAX_YMD.Trim < CStr(dr("FURI_YMD")).Trim) Then
                        ' The test is a string comparison, so it follows date order only when the
                        ' date and the limits share the same fixed-width digit form. A blank limit
                        ' is ignored. One flag covers all rows, so the warning is shown once,
                        ' after the loop.
                        blnSyukinbi = True
                    End If

                    ' A DBNull in any of these fields makes the conversion throw. The Catch turns
                    ' that into a message, and the function returns -255 with the grid partly
                    ' filled.
                    .Cells(i, ColIdx1.FURI_KIN).Value = CDec(dr("FURI_KIN"))
                    .Cells(i, ColIdx1.TESU_KIN).Value = CDec(dr("TESU_KIN"))
                    .Cells(i, ColIdx1.NEBI_KIN).Value = CDec(dr("NEBI_KIN"))
                    .Cells(i, ColIdx1.NYU_TOTAL_KIN).Value = CDec(dr("NYU_TOTAL_KIN"))
                    .Cells(i, ColIdx1.KAISYU_KIN).Value = CDec(dr("KAISYU_KIN"))
                    .Cells(i, ColIdx1.SA_KIN).Value = CDec(dr("SA_KIN"))

                    '依頼人名
                    .Cells(i, ColIdx1.IRAININ_NM).Text = CStr(dr("IRAININ_NM")).Trim
                    '銀行コード
                    .Cells(i, ColIdx1.BANK_CD).Text = CStr(dr("BANK_CD")).Trim
                    '口座情報
                    .Cells(i, ColIdx1.BANK_KM).Text = CStr(dr("BANK_KM")).Trim '銀行名
                    .Cells(i, ColIdx1.SITEN_CD).Text = CStr(dr("SITEN_CD")).Trim '支店コード
                    .Cells(i, ColIdx1.SITEN_KM).Text = CStr(dr("SITEN_KM")).Trim '支店名
                    ' KOZA_SYU_FL equal to 1 shows "普"; any other value shows "当".
                    .Cells(i, ColIdx1.KOZA_SYU).Text = If(CInt(dr("KOZA_SYU_FL")) = 1, "普", "当") '口座種別
                    .Cells(i, ColIdx1.KOZA_NO).Text = CStr(dr("KOZA_NO")).Trim '口座番号

                    .Cells(i, ColIdx1.BIKOU).Text = CStr(dr("BIKOU")).Trim '備考
                    .Cells(i, ColIdx1.FB_FILE_NM).Text = CStr(dr("FB_FILE_NM")).Trim 'FBファイル名

                    i += 1

                    '処理中画面表示
                    m_frmSyori.CountUp(1)
                    ' DoEvents lets the progress window repaint and register a cancel click. On
                    ' cancel, strErrMsg is set so Finally shows it, and RefreshTotal and the range
                    ' warning are skipped.
                    Application.DoEvents()
                    '中止ボタン押下チェック
                    If m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

            End With

            ' Totals are recalculated only after every row has been written.
            Call RefreshTotal()

            '入金伝票変換設定 - 入金日設定
            If blnSyukinbi = True Then
                '入金伝票変換設定の状態をアラートで表示
                Dim strMsg2 As String = "[ "
                ' The range text becomes "[ min ～ max ]". A missing limit leaves its side empty.
                If FK01.gunyINP_MIN_YMD.Trim <> "" Then strMsg2 &= Com06_DayFmt(FK01.gunyINP_MIN_YMD)
                strMsg2 &= " ～ "
                If FK01.gunyINP_MAX_YMD.Trim <> "" Then strMsg2 &= Com06_DayFmt(FK01.gunyINP_MAX_YMD)
                strMsg2 &= " ]"

                MessageBox.Show("振込日が入力可能年月日範囲外のデータがあります。" & vbCrLf & "振込日が" & strMsg2 & " 以外のデータは登録できません",
                                "FB入金インポート",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            End If

            rtn = 0
        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                            objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                            objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>実行</summary>
    Protected Overrides Sub SubF5Syori()
        ' Finally restores the form only when the background worker was not started. If it was
        ' started, the form stays disabled with the animation still running.
        Dim strErrMsg As String = ""
        Dim blnBgWorkRuning As Boolean = False
        Try
            '詳細を編集中だった場合はそれを閉じてから書き込む
            HideEditor(True)

            '実行の確認
            If MessageBox.Show("対象チェックがONのデータの入金伝票を作成します。よろしいですか？",
                            "FB入金インポート",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The animation starts before the slow steps below, and Finally stops it if the worker
            ' never starts.
            Ani_ProgressRev1.StartDsp() 'アニメーション開始

            ' The input range is read again here, so the FK01 globals hold current values when the
            ' run starts.
            Call FK01_GetUnyoInfoOne("", "", "INP_MIN_YMD", FK01.gunyINP_MIN_YMD, "", "", "", "") '入力可能年月日(最適開始日)を取得
            Call FK01_GetUnyoInfoOne("", "", "INP_MAX_YMD", FK01.gunyINP_MAX_YMD, "", "", "", "") '入力可能年月日(最適終了日)を取得

            '操作ログ書込
            Call FK01_WriteOpeLog("作成", "入金伝票を作成")

            ' The flag is set before RunWorkerAsync, so Finally leaves the form disabled once the
            ' worker has been requested.
            blnBgWorkRuning = True
            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                            objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                            objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If blnBgWorkRuning = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Me.Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>クリア</summary>
    Protected Overrides Sub SubF6Syori()
        Dim strErrMsg As String = ""
        Try
            '詳細を編集中だった場合はそれを閉じてから書き込む
            HideEditor(True)

            ' Confirmation is asked only while btnF5 is enabled. Answering No reopens the editor
            ' at the last cell, or at 0,0 when m_curRow is negative, and keeps the grid as it is.
            If btnF5.Enabled = True Then
                If MessageBox.Show("表示内容を破棄してよろしいですか？",
                                    "FB入金インポート",
                                    MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Question,
                                    MessageBoxDefaultButton.Button1) = DialogResult.No Then
                    If Me.m_curRow < 0 Then
                        Me.ShowEditor(0, 0)
                    Else
                        Me.ShowEditor(Me.m_curRow, Me.m_curCol)
                    End If
                    Exit Try
                End If
            End If

            ' Dropping every row and returning to Init mode is the whole clear operation.
            spd1.ActiveSheet.RowCount = 0
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                            objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                            objFrame.GetMethod.Name
        Finally
            ' Finally always re-enables the form and stops the animation, whether or not this
            ' method changed them.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp() 'アニメーション停止

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The F7, F8, F9 and F11 handlers are overridden with empty bodies.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    'プレビュー
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""
        ' The caption stays empty and is passed to the preview window as it is.
        Dim strPreviewCaption As String = ""
        Try
            '詳細を編集中だった場合はそれを閉じてから書き込む
            Call HideEditor(True)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '帳票デザインファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & ControlChars.CrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' False is passed, so PrintCommon builds the report for printing rather than Excel
            ' output.
            If Me.PrintCommon(False, strErrMsg) < 0 Then Exit Try

            Dim frmPreview As New FRM_COM01_Preview("FB入金インポート", gstrMyTmpDirNm & "\FB入金インポート", strPreviewCaption)
            ' The document is fetched by the same name that titles the preview window.
            frmPreview.SetDocument(Me.XlsxReport1.GetDocument("FB入金インポート"))
            frmPreview.ShowDialog(Me)
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frmPreview.Dispose()


        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                            objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                            objFrame.GetMethod.Name
        Finally
            ' The default printer is restored on every path, success or failure.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm) 'デフォールトプリンターに戻す

            ' PrintCommon closes the progress window only on success. If it fails after creating
            ' the window, this block closes it.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' 印刷／プレビュー（テンプレートのフォーマット範囲？行数分を１枚として繰り返し印刷）
    ''' </summary>
    ''' <param name="PI_ForExcel">[IN]Excel出力 = TRUE  印刷 = FALSE</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>0:OK</returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 only when the template exists and PrintData succeeds. Errors go back to the
        ' caller through PO_ErrMsg instead of being shown here.
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & ControlChars.CrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '処理中画面表示
            m_frmSyori = New FRM_COM09_001(Me,
                               True,
                               New String() {"データ出力中"})
            ' This creates a new progress window every time. The caller's Finally disposes of it
            ' if this function exits early.
            m_frmSyori.SetBarValue(1, 0, 0)


            ' The two settings select one of four sheets. SEQSK 0 with TESURYO 0 uses the first
            ' sheet with 8 columns; SEQSK 0 with TESURYO non-zero uses the second. A non-zero
            ' SEQSK uses the third sheet (12 columns) or the fourth (15). All four start at row 7,
            ' with one template row per record, 43 rows per page and 35 records per page.
            If gunyFB_NYUKIN_SEARCH_SEQSK = 0 Then
                If gunyFB_NYUKIN_TESURYO_AUTO = 0 Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_irainin_tesu_nasi
                    m_Design_StartRow = 7
                    m_Design_Rows = 1   'データ行はひとつ
                    m_Design_Cols = 8   '列数8
                    m_Design_PageRow = 43
                    m_Design_MeiCnt = 35
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_irainin_tesu_ari
                    m_Design_StartRow = 7
                    m_Design_Rows = 1   'データ行はひとつ
                    m_Design_Cols = C_DSN_COLS_irainin_tesu_ari   '列数11
                    m_Design_PageRow = 43
                    m_Design_MeiCnt = 35
                End If
            Else
                If gunyFB_NYUKIN_TESURYO_AUTO = 0 Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_koza_tesu_nasi
                    m_Design_StartRow = 7
                    m_Design_Rows = 1   'データ行はひとつ
                    m_Design_Cols = C_DSN_COLS_koza_tesu_nasi   '列数12
                    m_Design_PageRow = 43
                    m_Design_MeiCnt = 35
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_koza_tesu_ari
                    m_Design_StartRow = 7
                    m_Design_Rows = 1   'データ行はひとつ
                    m_Design_Cols = C_DSN_COLS_koza_tesu_ari   '列数15
                    m_Design_PageRow = 43
                    m_Design_MeiCnt = 35
                End If
            End If

            ' PrintData reads the m_Design_* fields set above, so they must be assigned before
            ' this call.
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            ' On success the window is closed here, and m_frmSyori is cleared so the caller's
            ' Finally has nothing left to close.
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            rtn = 0

        Catch ex As Exception
            Dim objStack As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objStack.GetFrame(0)
            ' This function has no Finally, so the message is not displayed here. It goes back
            ' through PO_ErrMsg for the caller to show.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                            objFrame.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                            objFrame.GetMethod.Name
        End Try

        Return rtn
    End Function

End Class
