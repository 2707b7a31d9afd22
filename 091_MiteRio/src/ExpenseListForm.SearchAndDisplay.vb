' Runs the expense list search. It checks the on-screen criteria, copies them into m_Joken, has
' ExpenseListModule.GetData fill the shared _dataSet, and writes that data's first table into the
' SalesSpread sheet that matches the chosen sort kind. btnSearch_Click calls FncErrCheck, ReadData
' and ShowData in that order. Each returns 0 on success, or -255 after showing its own message,
' and the progress form in MDL_LS45_Main.m_frmSyori is shared by the last two. SubChangeMode sets
' the function-key buttons for a mode and records m_mode. The detail button reruns the search
' after its dialog returns OK, and a double-click on a row launches the sales entry program for
' that row.
Option Strict On
Option Explicit On

Partial Public Class ExpenseListForm
    Inherits FRM_COM01_001


    '=========================================================================
    '       Excel関連
    '=========================================================================

#Region "詳細ボタンを押した"
    ''' <summary>
    ''' Opens ExpenseDetailForm modally. Only an OK result reruns the search, through the same
    ''' handler as the search button, so the current criteria are checked again and the data is
    ''' reloaded.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As System.EventArgs) Handles btnSyosai.Click

        Dim msg1 As String = ""
        Dim frm1 As ExpenseDetailForm = Nothing
        Try

            frm1 = New ExpenseDetailForm()

            Dim whatDlgRet = frm1.ShowDialog(Me)
            If whatDlgRet <> Windows.Forms.DialogResult.OK Then Exit Sub

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the class
            ' and method where the exception was caught. The other Catch blocks in this file
            ' repeat the same pattern.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            msg1 = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If msg1 <> "" Then
                MessageBox.Show(msg1, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here
            ' on every exit.
            If frm1 IsNot Nothing Then
                frm1.Dispose()
                frm1 = Nothing
            End If
        End Try
    End Sub
#End Region

#Region "集計ボタンを押した"
    ''' <summary>
    ''' Disables the form and the F6, F10 and F11 buttons, then validates, loads and displays. Every
    ''' exit, including the early ones, passes through Finally, which re-enables the form and shows
    ''' msg1 if it is set.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click

        Dim msg1 As String = ""
        Try

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

            ' On failure FncErrCheck has already shown its message and moved focus, and the
            ' progress form for this run has not been created yet.
            If Me.FncErrCheck() < 0 Then Exit Sub
            ' The grid stays hidden unless display succeeds, so a failed, cancelled or empty
            ' search keeps the previous rows out of view with F10 and F11 still disabled.
            SalesSpread.Visible = False

            ' The two captions name the fetch and display stages. ReadData and ShowData both
            ' update this shared instance.
            MDL_LS45_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})

            '----------------------------------------------------------------------------
            '   データ取得
            '----------------------------------------------------------------------------
            If Me.ReadData() < 0 Then
                Exit Sub
            Else
                ' An empty result is not an error from ReadData, but it ends the search here with
                ' an informational message. This relies on GetData having added at least one
                ' table, and it also keeps ShowData from formatting a last row that does not
                ' exist.
                If _dataSet.Tables(0).Rows.Count = 0 Then
                    msg1 = "集計結果は０件でした。"
                    Exit Sub
                End If
            End If

            '----------------------------------------------------------------------------
            '   画面表示
            '----------------------------------------------------------------------------
            If Me.ShowData() < 0 Then
                Exit Sub
            End If

            SalesSpread.Visible = True

            ' Brings the view to the top-left data cell, then makes column 0 of the first row the
            ' active cell; ShowData hides that column.
            SalesSpread.ActiveSheet.SetActiveCell(0, 1)
            SalesSpread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            SalesSpread.ActiveSheet.SetActiveCell(0, 0)
            SalesSpread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            FK01.FK01_FncToTopGamen(Me.Handle, msg1)
            MDL_LS45_Main.m_frmSyori.Close()
            MDL_LS45_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            msg1 = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod.Name
        Finally

            ' The inner Try swallows any exception from this cleanup, including the case where
            ' m_frmSyori was already closed and cleared on the success path or was never created,
            ' so the lines below still run.
            Try
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                MDL_LS45_Main.m_frmSyori.Close()
                MDL_LS45_Main.m_frmSyori = Nothing
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If msg1 <> "" Then
                MessageBox.Show(msg1, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


#Region "売上日FROM TO"
    ''' <summary>
    ''' If the trimmed end date sorts before the start date as text, the start date is copied into
    ''' the end field. A blank end date also sorts first, so leaving it empty fills it with the
    ''' start date.
    ''' </summary>
    Private Sub txtKikanFr_Validated(sender As Object, e As System.EventArgs) Handles txtKikanFr.Validated

        If sender Is txtKikanFr Then
            Dim srcTbox = txtKikanFr
            Dim dstTbox = txtKikanTo
            If Trim(dstTbox.Text) < Trim(srcTbox.Text) Then
                dstTbox.Text = srcTbox.Text
            End If
        End If

    End Sub
#End Region

#Region "商品ｺｰﾄﾞFROM TO"

    ''' <summary>
    ''' Same rule for product codes, and the name label beside the end code is copied too so that it
    ''' matches the copied code. The comparison is by text, so "100" counts as less than "99" and
    ''' gets overwritten.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As System.EventArgs) Handles txtHinCdFr.Validated
        If Trim(txtHinCdTo.Text) < Trim(txtHinCdFr.Text) Then
            txtHinCdTo.Text = txtHinCdFr.Text
            Me.ProductNameToLabel.Text = Me.ProductNameFromLabel.Text
        End If
    End Sub

#End Region

#Region "入力エラーのチェック"
    ''' <summary>
    ''' Checks the criteria in a fixed order and stops at the first failure: start date, end date,
    ''' date order, at least one of chkHaifu_Sumi and chkHaifu_Mi, then product code order. Returns
    ''' 0 when all pass; otherwise it focuses the offending control, shows the message itself and
    ''' returns -255.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim msg1 As String = ""
        Dim rtn As Integer = -255

        Try

            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                msg1 = "売上日を指定してください"

            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                msg1 = "売上日を指定してください"

            ElseIf Not (Trim(txtKikanFr.Text) = "") And Not (Trim(txtKikanTo.Text) = "") AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                msg1 = "売上日の範囲指定が不正です"

            Else
                If chkHaifu_Sumi.Checked = False AndAlso chkHaifu_Mi.Checked = False Then
                    Me.ActiveControl = chkHaifu_Sumi
                    msg1 = "配賦状況はどれか１つ以上チェックを付けてください"
                    Exit Try
                End If

                ' Product codes are range-checked only when both ends are filled; a blank end
                ' skips the check.
                If Not (Trim(txtHinCdFr.Text) = "") And Not (Trim(txtHinCdTo.Text) = "") AndAlso txtHinCdFr.Text > txtHinCdTo.Text Then
                    Me.ActiveControl = txtHinCdTo
                    msg1 = "商品ｺｰﾄﾞの範囲指定が不正です"
                Else
                    rtn = 0
                    Exit Try
                End If
            End If

            ' Re-enables the form that btnSearch_Click disabled, so the message box and the
            ' refocused control can be used. Clearing msg1 stops Finally from showing the same
            ' message a second time.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(msg1, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            msg1 = ""
            Exit Try

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            msg1 = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If msg1 <> "" Then
                MessageBox.Show(msg1, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function
#End Region

#Region "データタンク（DataSet）にデータを読み込む"

    ''' <summary>
    ''' Copies the criteria into m_Joken, logs them, replaces _dataSet with a new DataSet filled by
    ''' ExpenseListModule.GetData, then checks the progress form for a cancel. Returns 0 on success
    ''' and -255 on failure or cancel; any message GetData puts in msg1 is shown here.
    ''' </summary>
    Private Function ReadData() As Integer

        Dim msg1 As String = ""
        Dim rtn As Integer = -255

        Try

            _dataSet.Tables.Clear()

            '----------------------------------------------------------------------------
            '   条件設定
            '----------------------------------------------------------------------------
            m_Joken.SortKind = CType(PrintTypeCombo.SelectedIndex, ExpenseListModule.ReportSortKind)
            ' SortKind, set just above from the combo's selected index, is also used by ShowData
            ' as the sheet index, so the combo items, the enum values and the sheet order must
            ' line up.
            m_Joken.KikanFr = Trim(Me.txtKikanFr.Text)
            m_Joken.KikanTo = Trim(Me.txtKikanTo.Text)

            m_Joken.TokskCd = Trim(txtTokskCd.Text)
            m_Joken.SoukoCd = Trim(txtSoukoCd.Text)

            m_Joken.HinCdFr = Trim(txtHinCdFr.Text)
            m_Joken.HinCdTo = Trim(txtHinCdTo.Text)

            m_Joken.chkHaifu_Sumi = chkHaifu_Sumi.Checked
            m_Joken.chkHaifu_Mi = chkHaifu_Mi.Checked

            ' If no business item is selected, SelectedItem is Nothing and reading Tag throws. The
            ' Catch turns that into a message and the function returns -255.
            m_Joken.JigyouCd = CStr(BusinessCombo.SelectedItem.Tag)


            FK01.FK01_WriteOpeLog("集計", "売上日: " & Com06.Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(m_Joken.KikanTo) &
                                          ", 得意先コード: " & m_Joken.TokskCd &
                                          ", 商品コード: " & m_Joken.HinCdFr & " ～ " & m_Joken.HinCdTo &
                                          ", 配賦: " & If(m_Joken.chkHaifu_Sumi, "配賦済", "") & If(m_Joken.chkHaifu_Mi, "　未配布", ""))


            ' The fetch stage gets a progress maximum of 1, since GetData is a single step.
            m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous DataSet is disposed and replaced, so GetData always fills a fresh one.
            If (Not _dataSet Is Nothing) Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            _dataSet = New DataSet

            If ExpenseListModule.GetData(_dataSet, msg1) < 0 Then
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form handle a pending cancel click before CancelClicked
            ' is read. A cancel returns -255 with its message, and btnSearch_Click stops there.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                msg1 = "処理を中止しました。"
                Exit Try
            End If

            rtn = 0
            Exit Try

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            msg1 = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If msg1 <> "" Then
                MessageBox.Show(msg1, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function
#End Region

#Region "データタンク（DataSet）から画面へ表示する"
    ''' <summary>
    ''' Writes the first table of _dataSet into the sheet for m_Joken.SortKind, one spread row per
    ''' data row, and advances the progress bar and checks for a cancel after each row. Returns 0 on
    ''' success; a cancel keeps the rows written so far and returns -255.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim msg1 As String = ""
        Dim rtn As Integer = -255

        Try
            Dim dt As DataTable = _dataSet.Tables(0)
            'ワークテーブルの総レコード数をプログレスバーの最大値と等しくします
            m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
            SalesSpread.Sheets(0).Columns(enmCol.Kikaku).Label = FK01.gstrKIKAKU_TITLE

            '-----------------------------------------------------
            '各表の設定を行う
            '-----------------------------------------------------
            Dim SpdCntItem As Integer = SalesSpread.Sheets.Count - 1
            ' Only the sheet whose index equals SortKind stays visible and becomes active.
            ' Everything in the With block below works on ActiveSheet, so this step must come
            ' first.
            For i As Integer = 0 To SpdCntItem

                If i = m_Joken.SortKind Then
                    SalesSpread.Sheets(i).Visible = True
                    SalesSpread.ActiveSheetIndex = i
                Else
                    SalesSpread.Sheets(i).Visible = False
                    Continue For
                End If

            Next

            Dim colDtlNo As Integer
            Dim colDtlYmd As Integer
            Dim colTokCd As Integer
            Dim colTokRm As Integer

            ' Columns 1 to 4 hold the sort keys in sort order. The remaining columns use the same
            ' enmCol positions on every sheet.
            Select Case m_Joken.SortKind

                Case ExpenseListModule.ReportSortKind.DenNo
                    colDtlNo = 1
                    colDtlYmd = 2
                    colTokCd = 3
                    colTokRm = 4

                ' Example: for TokskCd, the customer code and name lead in columns 1 and 2,
                ' followed by the date in 3 and the number in 4.
                Case ExpenseListModule.ReportSortKind.TokskCd
                    colTokCd = 1
                    colTokRm = 2
                    colDtlYmd = 3
                    colDtlNo = 4

                ' Every SortKind value other than the two named above gets the date-first layout.
                Case Else
                    colDtlYmd = 1
                    colDtlNo = 2
                    colTokCd = 3
                    colTokRm = 4

            End Select

            With SalesSpread.ActiveSheet
                .Columns(0).Visible = False
                ' Resetting RowCount to 0 before sizing discards cells from a previous search, so
                ' total rows, which fill only some columns, show no old values.
                .RowCount = 0
                .RowCount = dt.Rows.Count
                .Columns(enmCol.Kikaku).Label = FK01.gstrKIKAKU_TITLE

                ' Every column starts with the plain text style. The lines after it override
                ' alignment and the numeric formats for particular columns, so they must follow
                ' this line.
                .Columns(0, .Columns.Count() - 1).StyleName = C_STYLENAME_TEXT
                .Columns(colDtlNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Columns(enmCol.LotNo).StyleName = C_STYLENAME_TEXT_CENTER
                .Columns(C_DSN_COLS).StyleName = C_STYLENAME_TEXT_CENTER

                .Columns(enmCol.Sur).StyleName = C_STYLENAME_SUR
                .Columns(enmCol.Jur).StyleName = C_STYLENAME_JUR
                .Columns(enmCol.Gentanka).StyleName = C_STYLENAME_TANKA

                .Columns(enmCol.GenZeioffMoto).StyleName = C_STYLENAME_CURRENCY
                .Columns(enmCol.Syokeihi).StyleName = C_STYLENAME_CURRENCY
                .Columns(enmCol.Sonota).StyleName = C_STYLENAME_CURRENCY

                .Columns(enmCol.GenZeioff).StyleName = C_STYLENAME_CURRENCY
                .Columns(enmCol.Zeioff).StyleName = C_STYLENAME_CURRENCY
                .Columns(enmCol.ArariKin).StyleName = C_STYLENAME_CURRENCY

                Dim row1 As Integer = 0
                For i As Integer = 0 To dt.Rows.Count - 1

                    'データ行
                    Dim dr = dt.Rows(i)
                    ' GOKEI_ROW = 1 marks a group total row, and any other value marks a detail
                    ' row. A DBNull in that field makes CInt throw, which ends display through the
                    ' Catch.
                    Dim cGokeiNo As Integer = CInt(dr.Item("GOKEI_ROW"))

                    'データ行
                    If cGokeiNo <> 1 Then

                        ' Column 0 is hidden but receives DATA_NO. Only detail rows set it, so
                        ' total rows leave it blank.
                        .Cells(row1, 0).Text = CStr(dr.Item("DATA_NO"))  'ソート用データ
                        .Cells(row1, colDtlYmd).Text = Com06.Com06_DayFmt(CStr(dr.Item("DEN_YMD")))
                        .Cells(row1, colDtlNo).Text = CStr(dr.Item("DEN_NO"))
                        .Cells(row1, colTokCd).Text = CStr(dr.Item("TOKSK_CD")).Trim
                        .Cells(row1, colTokRm).Text = CStr(dr.Item("TOKSK_RM")).Trim
                        .Cells(row1, enmCol.HinCd).Text = CStr(dr.Item("HIN_CD")).Trim
                        .Cells(row1, enmCol.HinNm).Text = CStr(dr.Item("HIN_NM1")).Trim
                        .Cells(row1, enmCol.Kikaku).Text = CStr(dr.Item("KIKAKU")).Trim
                        .Cells(row1, enmCol.LotNo).Text = CStr(dr.Item("LOT_NO")).Trim

                        .Cells(row1, enmCol.GenZeioffMoto).Value = CDec(dr.Item("GEN_ZEIOFF_MOTO"))
                        .Cells(row1, enmCol.Syokeihi).Value = CDec(dr.Item("SYOKEIHI"))
                        .Cells(row1, enmCol.Sonota).Value = CDec(dr.Item("SONOTA"))

                        .Cells(row1, enmCol.GenZeioff).Value = CDec(dr.Item("GEN_ZEIOFF"))
                        .Cells(row1, enmCol.Zeioff).Value = CDec(dr.Item("ZEIOFF"))
                        .Cells(row1, enmCol.ArariKin).Value = CDec(dr.Item("ARARI_KIN"))

                        .Cells(row1, enmCol.Sur).Value = CDec(dr.Item("SUR"))
                        .Cells(row1, enmCol.Jur).Value = CDec(dr.Item("JUR"))

                        Dim cTanka As Decimal = 0
                        ' Flag K uses JUR as the divisor when JUR is nonzero; otherwise SUR is
                        ' used when it is nonzero, and 0 is shown when neither applies. Example:
                        ' GEN_ZEIOFF 1000 with flag K and JUR 4 gives 250, while the same row with
                        ' JUR 0 and SUR 8 gives 125, before COM07_RoundDecimal applies
                        ' gKetaTANKA_SYOSU_DISP.
                        If CStr(dr.Item("G_TANKA_FL")) = "K" AndAlso CDec(dr.Item("JUR")) <> 0 Then
                            cTanka = CDec(COM07_RoundDecimal(CDec(dr.Item("GEN_ZEIOFF")) / CDec(dr.Item("JUR")), gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.UpDown, False))
                        ElseIf CDec(dr.Item("SUR")) <> 0 Then
                            cTanka = CDec(COM07_RoundDecimal(CDec(dr.Item("GEN_ZEIOFF")) / CDec(dr.Item("SUR")), gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.UpDown, False))
                        End If

                        .Cells(row1, enmCol.Gentanka).Value = cTanka
                        ' The flag itself is shown in the C_DSN_COLS column, which the style set
                        ' above centers.
                        .Cells(row1, C_DSN_COLS).Value = CStr(dr.Item("G_TANKA_FL"))

                    Else
                        '明細のグループ集計行
                        .Cells(row1, enmCol.HinNm).Text = CStr(dr.Item("HIN_NM1"))

                        ' Total rows fill only the name and the six amount columns; keys,
                        ' quantities and unit price stay blank. Unlike on detail rows, HIN_NM1 is
                        ' not trimmed here.
                        .Cells(row1, enmCol.GenZeioffMoto).Value = CDec(dr.Item("GEN_ZEIOFF_MOTO"))
                        .Cells(row1, enmCol.Syokeihi).Value = CDec(dr.Item("SYOKEIHI"))
                        .Cells(row1, enmCol.Sonota).Value = CDec(dr.Item("SONOTA"))

                        .Cells(row1, enmCol.GenZeioff).Value = CDec(dr.Item("GEN_ZEIOFF"))
                        .Cells(row1, enmCol.Zeioff).Value = CDec(dr.Item("ZEIOFF"))
                        .Cells(row1, enmCol.ArariKin).Value = CDec(dr.Item("ARARI_KIN"))

                    End If

                    ' Advances the progress bar one step per data row, matching the maximum set
                    ' earlier from dt.Rows.Count.
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        msg1 = "処理を中止しました。"
                        Exit Try
                    End If

                    ' row1 advances in step with i, so each spread row number equals its data row
                    ' number.
                    row1 += 1
                Next

                ' The last row is treated as the grand total: it is frozen at the bottom of the
                ' view and given the total colors. This needs at least one row, which
                ' btnSearch_Click ensures by stopping on an empty result.
                .FrozenTrailingRowCount = 1
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

            End With

            ''-----------------------------------------------------
            ''[50- ファイル出力]ボタン活性
            ''-----------------------------------------------------
            SubChangeMode(MyMode.Hyoji)

            rtn = 0
            Exit Try

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            msg1 = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If msg1 <> "" Then
                MessageBox.Show(msg1, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn
    End Function
#End Region

#Region "モードを切り替える"

    '-----------------------------------------------------------------------
    'サブルーチン名     :SubChangeMode
    '機能               :モードを切り替える
    '引数     I/O  型   :   説明
    '     I
    '戻り値             :なし
    '機能説明           :画面上のボタンのEnable／Visibleを制御する
    '備考               :
    '-----------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim msg1 As String = ""

        Try

            ' F5 through F9 are disabled in all three modes. Only Hyoji enables F10 and F11 and
            ' shows the grid, and InitErr differs from Init by hiding pnl1 and not moving focus.
            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期Err
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '初期
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = Me.PrintTypeCombo

                Case MyMode.Hyoji
                    ''一覧表示中
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    SalesSpread.Visible = True

                    Me.ActiveControl = Me.SalesSpread

                Case Else
                    ' An unknown mode shows this message, but m_mode is still set to that mode
                    ' right after the Select.
                    msg1 = "入力パラメータが不正です。" + vbCrLf + "PI_Mode = " + CStr(PI_Mode) + "  SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode
            Exit Try

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            msg1 = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If msg1 <> "" Then
                MessageBox.Show(msg1, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "売上入力画面を開く"
    ''' <summary>
    ''' Launches the sales entry program for the double-clicked row. It goes ahead only when the
    ''' user has edit or view permission, the row's DataNo cell is not blank, the program is not
    ''' already shown on this terminal, and FK01_FncEntry_PGID returns 0.
    ''' </summary>
    Private Sub spd1_CellDoubleClick(sender As System.Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles SalesSpread.CellDoubleClick

        Dim bufMain2Hwnd As IntPtr
        Dim msg1 As String = ""

        Try

            If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then
                Exit Try
            End If

            ' A blank DataNo cell ends the handler without any message, before the form is
            ' disabled.
            Dim dispNo As String = Trim(SalesSpread.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text)
            If dispNo = "" Then
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The arguments are joined by single spaces in this order: gstrKaiCd, gstrInpMan,
            ' gstrTanmatu, gstrTanmatuName, the literal 0, 即時修正, then dispNo.
            Dim prmKSK As String = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " 0 即時修正 " & dispNo

            '=============================================================================
            '売上入力の起動判定
            '=============================================================================
            Dim chkrtn As Integer = FK01.FK01_FncCheckHyojiPG(C_URIINP_PGID, bufMain2Hwnd, msg1)
            ' A negative result means the check itself failed; any text the call put in msg1 is
            ' shown in Finally.
            If chkrtn < 0 Then
                Exit Try
            End If

            If chkrtn = FK01.CheckHyojiPG_Status.MainForm Then
                MessageBox.Show("売上入力画面は表示中です。先に売上入力画面を閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            '=============================================================================
            '売上入力プログラムが終了しているか、使用されていない場合
            '=============================================================================
            'プログラムの起動が可能か判定
            Dim whatGetPgOBJ As String = ""
            Dim whatGetPGStat As String = ""

            Dim rtn As Integer
            ' A result of 0 lets the launch go ahead. A positive result builds a message naming
            ' whatGetPGStat as running on another terminal, and a negative one keeps whatever
            ' message the call returned.
            rtn = FK01.FK01_FncEntry_PGID(C_URIINP_PGID, whatGetPgOBJ, whatGetPGStat, msg1, False)

            If rtn <> 0 Then
                If rtn > 0 Then
                    msg1 = "他の端末で 『" & whatGetPGStat & "』 が起動されているため、" & vbCrLf &
                           "この端末で 『売上入力』 を起動することはできません。"
                End If
                Exit Try
            End If
            '=============================================================================
            'プログラムの起動
            Dim procUriinp = System.Diagnostics.Process.Start(m_exePath_UriInp, prmKSK)
            ' Process.Start can return Nothing when no new process is started, and any earlier
            ' msg1 text is kept below the failure line.
            If procUriinp Is Nothing Then
                msg1 = "プログラムの起動に失敗しました。" & vbCrLf & msg1
                Exit Try
            End If
            ' Polls every 100 ms while ReadPgHandle reports MainForm and gives up after the 51st
            ' such result, about 5.1 seconds. NotOpen ends the wait at once, and any other status
            ' leaves after ReadPgHandle's own message box. The form stays disabled until Finally.
            Dim cnt As Integer = 0
            Do While (True)
                Threading.Thread.Sleep(100)
                chkrtn = ReadPgHandle(C_URIINP_PGID, msg1)
                Select Case chkrtn
                    Case FK01.CheckHyojiPG_Status.NotOpen
                        Exit Do
                    Case FK01.CheckHyojiPG_Status.MainForm
                        cnt = cnt + 1
                        If cnt > 50 Then
                            Exit Do
                        End If
                        Continue Do
                    Case Else
                        Exit Try
                End Select
            Loop
            Exit Try

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            msg1 = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            ' Runs on every exit, including the permission and blank-row exits that happen before
            ' the form was disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If msg1 <> "" Then
                MessageBox.Show(msg1, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

End Class
