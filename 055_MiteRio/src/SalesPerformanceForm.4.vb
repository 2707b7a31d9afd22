' Produces the sales performance report's output: it switches the screen between modes, draws grid
' borders, and outputs the report either as a printed or previewed workbook or as a direct Excel
' export of the grid. F10 picks a printer and calls PrintCommon. PrintCommon checks the template
' and opens a progress window held in m_frmSyori, then PrintData fills the template from every
' table in m_ds, two lines per record, paging by m_xlsOutRowCount. F10 and F11 both close any
' progress window still held in m_frmSyori and re-enable the form in their Finally blocks.
' SubChangeMode records the mode in m_mode and sets which function keys can be used.
Option Strict Off
Option Explicit On
Imports System.Text
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors


Partial Public Class SalesPerformanceForm
    Inherits FRM_COM01_001

    '================================================================================
    '  罫線描画関数
    '
    '           引数　: Pi_TopRow
    '                  Pi_LeftCol
    '                  Pi_RowCount
    '                  Pi_ColCount
    '           戻値　: 0=OK , ERROR=NG
    '================================================================================
    Private Function SpdWriteKeisen( _
                ByVal PI_TopRow As Integer, _
                ByVal PI_LeftCol As Integer, _
                ByVal PI_RowCount As Integer, _
                ByVal PI_ColCoount As Integer, _
                PI_LineTop As Boolean, _
                PI_LineLeft As Boolean, _
                PI_LineRight As Boolean, _
                PI_LineBottom As Boolean, _
                PI_InnerV As Boolean, _
                PI_InnerH As Boolean _
                ) As Integer

        ' Every method here follows one error pattern: strTmpMsg stays empty on success, the Catch
        ' fills it, and the Finally shows it once as a warning box, so each method reports its own
        ' failure instead of throwing to the caller.
        Dim strTmpMsg As String = ""
        ' Stays -255 unless every step in the Try finishes; callers test for a negative result.
        Dim intRtn As Integer = -255

        Try

            ''罫線設定
            Dim strLineTop As FarPoint.Win.ComplexBorderSide = Nothing
            ' Side borders are built only for the flags that are True; the others stay Nothing and
            ' are passed that way to the ComplexBorder constructor, whose argument order is left,
            ' top, right, bottom rather than this method's parameter order.
            Dim strLineLeft As FarPoint.Win.ComplexBorderSide = Nothing
            Dim strLineRight As FarPoint.Win.ComplexBorderSide = Nothing
            Dim strLineBottom As FarPoint.Win.ComplexBorderSide = Nothing
            ' Borders go on the last sheet of SpreadView, which is not necessarily the active one.
            Dim SPDSheet2 As SheetView = SpreadView.Sheets(SpreadView.Sheets.Count - 1)
            ' CellRange takes start row, start column, row count and column count, so for example
            ' (2, 0, 3, 4) covers rows 2 to 4 and columns 0 to 3.
            Dim RG As CellRange = New CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)
            '開始行に罫線
            If PI_LineTop = True Then strLineTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Drawing.Color.Gray)
            '開始列に罫線
            If PI_LineLeft = True Then strLineLeft = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Drawing.Color.Gray)
            '終了列に罫線
            If PI_LineRight = True Then strLineRight = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Drawing.Color.Gray)
            '終了行に罫線
            If PI_LineBottom = True Then strLineBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Drawing.Color.Gray)
            '罫線セット
            SPDSheet2.SetOutlineBorder(RG, New FarPoint.Win.ComplexBorder(strLineLeft, strLineTop, strLineRight, strLineBottom))

            ' For the inner grid only two sides matter: the vertical divider is passed in the left
            ' slot and the horizontal divider in the bottom slot of the ComplexBorder given to
            ' SetInsideBorder.
            Dim strInsides As FarPoint.Win.ComplexBorderSide = Nothing
            Dim strInsideu As FarPoint.Win.ComplexBorderSide = Nothing

            '縦罫線（すべて）
            If PI_InnerV = True Then strInsides = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Drawing.Color.Gray)

            '横罫線（すべて）
            If PI_InnerH = True Then strInsideu = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Drawing.Color.Gray)

            ' Example: with PI_InnerV True and PI_InnerH False, the columns inside the range are
            ' separated by thin gray lines while the rows are not.
            SPDSheet2.SetInsideBorder(RG, New FarPoint.Win.ComplexBorder(strInsides, Nothing, Nothing, strInsideu))

            intRtn = 0
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names the form's type
            ' and this method.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strTmpMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If strTmpMsg <> "" Then
                MessageBox.Show(strTmpMsg, "売上実績表", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            End If
        End Try

        ' Returns 0 on success, or -255 after an exception that has already been shown to the
        ' user.
        Return intRtn

    End Function


    '================================================================================
    '  機能     : 定型処理   画面の初期設定処理
    '
    '  返り値   :  
    '================================================================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strTmpMsg As String = ""

        Try

            ' F5 to F9 are set out of use in every mode; only Display enables F10 and F11, so
            ' output is offered only once the grid is shown.
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' InitErr hides both the condition panel and the grid, leaving only the
                    ' function keys, all of them disabled.
                    pnl1.Visible = False
                    SpreadView.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    ' Init shows the condition panel with the grid hidden and puts focus on the
                    ' first period-start box.
                    pnl1.Visible = True
                    SpreadView.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtKikanFr

                Case MyMode.Display
                    ' Display shows the grid without touching pnl1, so the panel keeps whatever
                    ' visibility it had.
                    SpreadView.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                Case Else
                    ' An unrecognized mode only prepares a warning naming its numeric value; no
                    ' controls change.
                    strTmpMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            ' m_mode is assigned after the Select, so it takes PI_Mode even when the value fell to
            ' Case Else; if an exception occurs earlier, it keeps its previous value.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strTmpMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If strTmpMsg <> "" Then MessageBox.Show(strTmpMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub


    '================================================================================
    '  機能     : 定型処理   ファンクションキー押下時の処理 (F5)
    '================================================================================
    Protected Overrides Sub SubF5Syori()

    End Sub

    '================================================================================
    '  機能     : 定型処理   ファンクションキー押下時の処理 (F6)
    '================================================================================
    Protected Overrides Sub SubF6Syori()

    End Sub

    '================================================================================
    '  機能     : 定型処理   ファンクションキー押下時の処理 (F8)
    '================================================================================
    Protected Overrides Sub SubF8Syori()

    End Sub

    '================================================================================
    '  機能     : 定型処理   ファンクションキー押下時の処理 (F9)
    '================================================================================
    Protected Overrides Sub SubF9Syori()

    End Sub

    '================================================================================
    '  機能     : F10処理
    '================================================================================
    Protected Overrides Sub SubF10Syori()

        Dim strTmpMsg As String = ""

        Try
            ' The form is disabled with a wait cursor for the whole run; the outer Finally
            ' restores both on every exit path, including the Exit Sub statements inside this Try.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", cboTyohyo.Text & ", 期間1: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text)

            '---------------------------------------------------------------------
            ' 印刷先のプリンタを取得する
            '--------------------------------------------------------------------   
            Dim strPrintNm As String = ""
            Dim blnTmp As Boolean = False
            Dim strDefPrtNm As String = ""
            ' The printer name is read from the ini file under a section named after this form,
            ' with the key ZenkaiPrinterName.
            Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPrintNm)
            Dim strTmp As String = ""
            ' Com02_CheckWanPrinter returns the name to use or an empty string; when it is empty,
            ' strDefPrtNm, filled by the same call, is taken instead.
            strTmp = Com02.Com02_CheckWanPrinter(strPrintNm, strDefPrtNm, blnTmp)
            If strTmp = "" Then
                strTmp = strDefPrtNm
                ' Printing is abandoned only when no printer name is left and preview is off, so a
                ' preview may go ahead with an empty name. Exit Sub still runs the Finally, which
                ' re-enables the form.
                If chkPreview.Checked = False And strTmp = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "売上実績表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' The chosen name is passed to FK01_SetDefaultPrinter before the workbook is built;
            ' the outer Finally passes gstrDefaultPrinterNm back to it whatever the outcome.
            FK01_SetDefaultPrinter(strTmp)

            ' PrintCommon fills strTmpMsg on failure, so this Exit Sub leaves the message for the
            ' Finally to show.
            If PrintCommon(False, strTmpMsg) < 0 Then Exit Sub

            ' The preview form receives the report title, a path under the temp directory, and the
            ' chosen printer name.
            Dim frm As FRM_COM01_Preview = New FRM_COM01_Preview("売上実績表", gstrMyTmpDirNm + "\売上実績表", strTmp)
            Try
                ' The document is fetched from XlsxReport1 by the same name that PrintData gives
                ' to Report.Start, so PrintCommon must have succeeded before this point.
                frm.SetDocument(XlsxReport1.GetDocument("売上実績表"))
                ' With preview checked the form is shown modally over this one; otherwise the
                ' document is sent straight to the printer with no dialog.
                If chkPreview.Checked = True Then
                    frm.ShowDialog(Me)
                Else
                    frm.PrintDirect()
                End If
            Finally
                ' Disposed in its own Finally, so a failing preview or print still frees the form
                ' before the outer handler runs.
                frm.Dispose()
                frm = Nothing
            End Try

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strTmpMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally

            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' If PrintCommon stopped midway, its progress window is still held in m_frmSyori
                ' and is closed here; any error from closing it is ignored so that the form is
                ' always re-enabled.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strTmpMsg <> "" Then MessageBox.Show(strTmpMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    '================================================================================
    '  機能     : F11処理
    '================================================================================
    Protected Overrides Sub SubF11Syori()

        Dim strTmpMsg As String = ""

        Try
            ' This check runs before the form is disabled; Exit Sub still passes through the
            ' Finally, which shows the no-data message.
            If spd1_Sheet1.RowCount = 0 Then
                strTmpMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", cboTyohyo.Text & ", 期間1: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text)

            ' strFrom collects one line per search condition and is handed to SetExceDirectOut
            ' together with the grid.
            Dim strFrom As New StringBuilder
            strFrom.Length = 0

            strFrom.AppendLine("帳票種類: " & cboTyohyo.SelectedItem.Text)
            ' The product class line is added only when the selected item's text is not empty.
            If cboHinBnr.SelectedItem.Text <> "" Then
                strFrom.AppendLine("商品分類: " & cboHinBnr.SelectedItem.Text)
            End If

            strFrom.AppendLine("集計期間1: " & Com06_DayFmt(txtKikanFr.Text) & " ～ " & Com06_DayFmt(txtKikanTo.Text))
            ' The second period line appears only when the second-period checkbox is ticked.
            If chkKikanSiyo.Checked = True Then
                strFrom.AppendLine("集計期間2: " & Com06_DayFmt(txtKikanFr2.Text) & " ～ " & Com06_DayFmt(txtKikanTo2.Text))
            End If

            ' The first code range is labeled with lblTitle's current caption, so the label
            ' follows whatever the screen shows.
            strFrom.AppendLine(lblTitle.Text & ": " & txtTitleCdFr.Text & " " & lblTitleRmFr.Text & " ～ " & _
                               txtTitleCdTo.Text & " " & lblTitleRmTo.Text)

            ' A second code range line is written only when lblTitle2 has a caption.
            If lblTitle2.Text <> "" Then
                strFrom.AppendLine(lblTitle2.Text & ": " & txtTitleCdFr2.Text & " " & lblTitleRmFr2.Text & " ～ " & _
                                   txtTitleCdTo2.Text & " " & lblTitleRmTo2.Text)
            End If

            ' The export is built from SpreadView itself; unlike F10, it goes through neither
            ' PrintCommon nor the workbook template, and errors come back in strTmpMsg.
            Com08.SetExceDirectOut(Me, "売上実績表", SpreadView, strFrom, strTmpMsg)


        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strTmpMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                ' Same cleanup as in F10: any progress window still held in m_frmSyori is closed,
                ' and errors from closing it are ignored.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strTmpMsg <> "" Then MessageBox.Show(strTmpMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub


    '================================================================================
    '   共通印刷
    ' 
    '   引数 : PI_ForExcel   : TRUE=Excel向け  FALSE=プレビュー/印刷向け
    '          PO_ErrMsg     : (OUT)エラーメッセージ
    '================================================================================
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Try
            ' Returns 0 on success, or -255 with the reason in PO_ErrMsg; it shows nothing itself
            ' and leaves display to the caller.
            PO_ErrMsg = ""
            ' A non-zero result from Com05_CheckFileExist stops here before any window is opened;
            ' the message includes the full template path.
            If Com05_CheckFileExist(gstrXlsDirNm + "\" + m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" + vbCrLf + "(" & gstrXlsDirNm + "\" + m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' The progress window is kept in the shared field so that, if PrintData fails and Exit
            ' Try skips the close below, the caller's Finally can still close it.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            ' On success, FK01_FncToTopGamen is called with this form's handle, then the progress
            ' window is closed and the field cleared, so the caller's cleanup finds Nothing.
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

        Return intRtn

    End Function

    '================================================================================
    '  機能     : 印刷処理
    '
    '  返り値   :   0=正常    -255=エラー
    '================================================================================
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim strTmpMsg As String = ""
        ' 0 on success; -255 on an exception or when PrintKeisen fails. Only exceptions produce a
        ' message here.
        Dim intRtn As Integer = -255

        Try
            Dim intCurRow As Integer
            Dim XR As CellReport = XlsxReport1

            '帳票オブジェクトの初期化
            m_Design_StartRow = C_DSN_START_ROW
            ' Each record takes two template lines, so both intCurRow and m_xlsOutRowCount advance
            ' by 2 per record.
            m_Design_Rows = 2   'データ2行間隔

            ' Up to Tanto (集計4) the report uses sheet 1 with one code/name pair. Above it, KaiSheet
            ' chooses sheet 1, filled from SYUKEI_2, or sheet 2, which prints both levels. The
            ' sheet also fixes the page length used for page breaks.
            If m_Joken.Tyohyo <= SalesSummaryReport.ReportType.Tanto Then
                m_Design_ShtNm = C_XLS_SHEET_NM_1
                m_Design_PageRow = C_DSN_PAGEROW_1
            Else
                If m_Joken.KaiSheet = True Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_1
                    m_Design_PageRow = C_DSN_PAGEROW_1
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_2
                    m_Design_PageRow = C_DSN_PAGEROW_2
                End If
            End If

            ' The template path is the same one PrintCommon checked for existence.
            XR.FileName = gstrXlsDirNm + "\" + m_ExcelTemplateNm
            ' The name given to Report.Start is the one F10 later passes to GetDocument.
            XR.Report.Start(ReportMode.Speed, "売上実績表")
            XR.Report.File()   'レポートのソースとして、上で設定されたファイル名を使用する

            'データのセット
            For intTblCnt As Integer = 0 To m_ds.Tables.Count - 1
                ' intCurRow is the record's line offset within the current page's data area, and
                ' it restarts at 0 for each table.
                intCurRow = 0

                ' Every table starts on a new page built from its first row, so each table needs
                ' at least one row; True is passed only for table 0.
                If intTblCnt = 0 Then
                    MakeNewPage(True, m_ds.Tables(intTblCnt).Rows(0), PI_ForExcel)
                Else
                    MakeNewPage(False, m_ds.Tables(intTblCnt).Rows(0), PI_ForExcel)
                End If

                For intRecCnt As Integer = 0 To m_ds.Tables(intTblCnt).Rows.Count - 1
                    Dim dsRow As DataRow = m_ds.Tables(intTblCnt).Rows(intRecCnt)

                    ' The first record of a table goes at offset 0 of the page just made, with no
                    ' page-length check.
                    If intRecCnt <> 0 Then
                        'EXCELに出力済みの行数 + デザイン上の開始行 >= 1ページの行数の場合
                        If m_xlsOutRowCount + m_Design_StartRow >= m_Design_PageRow Then
                            ' Example: with a start row of 5 and a page length of 45, once 40
                            ' lines have been output, 40 + 5 >= 45 holds, so a new page is made
                            ' from this record and the record goes to offset 0.
                            MakeNewPage(False, dsRow, False)
                            intCurRow = 0
                        Else
                            intCurRow += 2 'データ2行間隔
                        End If
                    End If

                    If m_Design_ShtNm = C_XLS_SHEET_NM_1 Then
                        '何か単独シートがあればこちらに
                        If m_Joken.Tyohyo <= SalesSummaryReport.ReportType.Tanto Then
                            XR.Cell("**コード1", 0, intCurRow).Value = CStr(dsRow("SYUKEI_1"))
                            XR.Cell("**名称1", 0, intCurRow).Value = CStr(dsRow("SYUKEI_NM_1"))
                        Else
                            XR.Cell("**コード1", 0, intCurRow).Value = CStr(dsRow("SYUKEI_2"))
                            XR.Cell("**名称1", 0, intCurRow).Value = CStr(dsRow("SYUKEI_NM_2"))
                        End If
                    Else
                        '集計分類1が前の行と同じ場合は、コード・名称を表示しない
                        If m_xlsOutRowCount = 0 OrElse CStr(m_ds.Tables(intTblCnt).Rows(intRecCnt - 1).Item("SYUKEI_1")) <> CStr(dsRow("SYUKEI_1")) Then
                            ' OrElse stops Rows(intRecCnt - 1) from being read while nothing has
                            ' been output yet, as on the very first record; the second-level code
                            ' and name below are printed on every record.
                            XR.Cell("**コード1", 0, intCurRow).Value = CStr(dsRow("SYUKEI_1"))
                            XR.Cell("**名称1", 0, intCurRow).Value = CStr(dsRow("SYUKEI_NM_1"))
                        End If
                        XR.Cell("**コード2", 0, intCurRow).Value = CStr(dsRow("SYUKEI_2"))
                        XR.Cell("**名称2", 0, intCurRow).Value = CStr(dsRow("SYUKEI_NM_2"))
                    End If

                    ' Hyoji_HinType chooses between two four-column layouts. Both write two lines
                    ' per record: the top line ends in the margin rate and the bottom line ends in
                    ' the margin amount ARA. The second argument of Cell steps across the columns
                    ' and the third selects the record's line.
                    If m_Joken.Hyoji_HinType = True Then
                        XR.Cell("**集計項目1", 0, intCurRow).Attr.Format = "#,##0"
                        ' Each cell's format is set before its value; CDec on a DBNull column
                        ' throws, which ends the whole run through the Catch.
                        XR.Cell("**集計項目1", 0, intCurRow).Value = CDec(dsRow("1_SUR_URI"))
                        XR.Cell("**集計項目1", 1, intCurRow).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 1, intCurRow).Value = CDec(dsRow("1_SUR_HEN"))
                        XR.Cell("**集計項目1", 2, intCurRow).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 2, intCurRow).Value = CDec(dsRow("1_SUR_JUN"))
                        XR.Cell("**集計項目1", 3, intCurRow).Attr.Format = "#,##0.0"
                        ' The rate comes from Calc_ArariRitu using the margin and net sales of the
                        ' same period, and it is shown with one decimal, unlike the whole-number
                        ' amounts.
                        XR.Cell("**集計項目1", 3, intCurRow).Value = Calc_ArariRitu(CDec(dsRow("1_ARA")), CDec(dsRow("1_JUN_URI")))

                        XR.Cell("**集計項目1", 0, intCurRow + 1).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 0, intCurRow + 1).Value = CDec(dsRow("1_URI"))
                        XR.Cell("**集計項目1", 1, intCurRow + 1).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 1, intCurRow + 1).Value = CDec(dsRow("1_URI_IGAI"))
                        XR.Cell("**集計項目1", 2, intCurRow + 1).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 2, intCurRow + 1).Value = CDec(dsRow("1_JUN_URI"))
                        XR.Cell("**集計項目1", 3, intCurRow + 1).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 3, intCurRow + 1).Value = CDec(dsRow("1_ARA"))

                        ' The period 2 columns are written only when UseKikan2 is set; otherwise
                        ' the **集計項目2 cells are left unwritten for every record.
                        If m_Joken.UseKikan2 Then
                            XR.Cell("**集計項目2", 0, intCurRow).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 0, intCurRow).Value = CDec(dsRow("2_SUR_URI"))
                            XR.Cell("**集計項目2", 1, intCurRow).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 1, intCurRow).Value = CDec(dsRow("2_SUR_HEN"))
                            XR.Cell("**集計項目2", 2, intCurRow).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 2, intCurRow).Value = CDec(dsRow("2_SUR_JUN"))
                            XR.Cell("**集計項目2", 3, intCurRow).Attr.Format = "#,##0.0"
                            XR.Cell("**集計項目2", 3, intCurRow).Value = Calc_ArariRitu(CDec(dsRow("2_ARA")), CDec(dsRow("2_JUN_URI")))

                            XR.Cell("**集計項目2", 0, intCurRow + 1).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 0, intCurRow + 1).Value = CDec(dsRow("2_URI"))
                            XR.Cell("**集計項目2", 1, intCurRow + 1).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 1, intCurRow + 1).Value = CDec(dsRow("2_URI_IGAI"))
                            XR.Cell("**集計項目2", 2, intCurRow + 1).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 2, intCurRow + 1).Value = CDec(dsRow("2_JUN_URI"))
                            XR.Cell("**集計項目2", 3, intCurRow + 1).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 3, intCurRow + 1).Value = CDec(dsRow("2_ARA"))
                        End If
                    Else
                        ' In this layout the top-left cell gets a format but no value, so it stays
                        ' blank while the columns beside it carry HEN and KEI.
                        XR.Cell("**集計項目1", 0, intCurRow).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 1, intCurRow).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 1, intCurRow).Value = CDec(dsRow("1_HEN"))
                        XR.Cell("**集計項目1", 2, intCurRow).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 2, intCurRow).Value = CDec(dsRow("1_KEI"))
                        XR.Cell("**集計項目1", 3, intCurRow).Attr.Format = "#,##0.0"
                        XR.Cell("**集計項目1", 3, intCurRow).Value = Calc_ArariRitu(CDec(dsRow("1_ARA")), CDec(dsRow("1_JUN_URI")))

                        XR.Cell("**集計項目1", 0, intCurRow + 1).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 0, intCurRow + 1).Value = CDec(dsRow("1_URI"))
                        XR.Cell("**集計項目1", 1, intCurRow + 1).Attr.Format = "#,##0"
                        ' The bottom line puts NEB in the second column, where the other layout
                        ' puts URI_IGAI.
                        XR.Cell("**集計項目1", 1, intCurRow + 1).Value = CDec(dsRow("1_NEB"))
                        XR.Cell("**集計項目1", 2, intCurRow + 1).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 2, intCurRow + 1).Value = CDec(dsRow("1_JUN_URI"))
                        XR.Cell("**集計項目1", 3, intCurRow + 1).Attr.Format = "#,##0"
                        XR.Cell("**集計項目1", 3, intCurRow + 1).Value = CDec(dsRow("1_ARA"))

                        If m_Joken.UseKikan2 = True Then
                            XR.Cell("**集計項目2", 0, intCurRow).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 1, intCurRow).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 1, intCurRow).Value = CDec(dsRow("2_HEN"))
                            XR.Cell("**集計項目2", 2, intCurRow).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 2, intCurRow).Value = CDec(dsRow("2_KEI"))
                            XR.Cell("**集計項目2", 3, intCurRow).Attr.Format = "#,##0.0"
                            XR.Cell("**集計項目2", 3, intCurRow).Value = Calc_ArariRitu(CDec(dsRow("2_ARA")), CDec(dsRow("2_JUN_URI")))

                            XR.Cell("**集計項目2", 0, intCurRow + 1).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 0, intCurRow + 1).Value = CDec(dsRow("2_URI"))
                            XR.Cell("**集計項目2", 1, intCurRow + 1).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 1, intCurRow + 1).Value = CDec(dsRow("2_NEB"))
                            XR.Cell("**集計項目2", 2, intCurRow + 1).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 2, intCurRow + 1).Value = CDec(dsRow("2_JUN_URI"))
                            XR.Cell("**集計項目2", 3, intCurRow + 1).Attr.Format = "#,##0"
                            XR.Cell("**集計項目2", 3, intCurRow + 1).Value = CDec(dsRow("2_ARA"))
                        End If

                    End If

                    '罫線描画
                    If PrintKeisen() < 0 Then Exit Try

                    ' The counter grows after this record's borders are drawn, so the page-break
                    ' test for the next record sees the lines already used; nothing in this method
                    ' resets it.
                    m_xlsOutRowCount += m_Design_Rows
                Next

            Next
            ' Page and report are ended once, after all tables have been written.
            XR.Page.End()
            XR.Report.End()
            XR = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strTmpMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                ' These calls repeat the end calls so that an early exit still closes the report;
                ' on the normal path they run a second time, and any error from that is ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If strTmpMsg <> "" Then MessageBox.Show(strTmpMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return intRtn

    End Function


End Class
