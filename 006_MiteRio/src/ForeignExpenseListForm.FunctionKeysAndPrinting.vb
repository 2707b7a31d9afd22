' Prints, previews or exports to Excel the expense list held in _dataSet and ResultSpread, driven
' by the F10 and F11 keys; F5 to F9 do nothing. For F10, SubF10Syori checks for rows and the
' template, gets a printer from CheckZenkaiPritner and makes it the default, then calls
' PrintCommon, which builds the condition text and design-sheet settings and calls PrintData.
' PrintData writes one report row per data row, calling MakeNewPage at each page break and
' PrintKeisen for each row's borders. These methods share m_prtJoken, the m_Design_* fields,
' m_xlsOutRowCount and the progress form m_frmSyori, which PrintCommon must create before
' PrintData runs. SubF10Syori's Finally restores the saved default printer on every path.
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports AdvanceSoftware.VBFixedLength
Imports AdvanceSoftware.VBNumberInput
Imports AdvanceSoftware.VBReport
Imports System.Text

Partial Public Class ForeignExpenseListForm
    Inherits FRM_COM01_001


    ''' <summary>
    ''' 起動PGの状況を取得する
    ''' </summary>
    ''' <returns>0:正常終了 -255:異常終了</returns>
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer
        Dim App As Com01Def.Com01Err
        Dim strSql As String
        Dim ds As DataSet = Nothing
        Const FncNm As String = "ReadPgHandle"

        ' The result starts at -255, so any Exit Try or exception leaves the failure code; only
        ' the two later assignments change it.
        ReadPgHandle = -255
        Try
            PO_ErrMsg = ""

            ' Trimming first means an ID of only spaces counts as missing.
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSql = ""
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG "
            strSql = strSql & " WHERE"
            strSql = strSql & "   HWND <> 0 AND "
            ' Each value has its single quotes doubled before it is placed inside a SQL string
            ' literal, so a quote in the program ID, terminal or company code cannot end the
            ' literal early.
            strSql = strSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            App = gcnnMain.ExecuteAdapter(strSql, ds, "")
            ' A negative return from ExecuteAdapter is treated as a read failure.
            If App < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            ' The Inv return gives 15 instead of 0, so callers can tell this case apart from plain
            ' success.
            If App = Com01Def.Com01Err.Inv Then
                ReadPgHandle = 15
                Exit Try
            End If

            ReadPgHandle = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType().ToString() & vbNewLine & st.GetMethod().Name()
        Finally
            ' The message is shown here and then cleared, so the caller always gets an empty
            ' PO_ErrMsg and must judge the outcome by the return value.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try
    End Function

    ''' <summary>
    ''' 伝票一覧：F5キー押下時処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' 伝票一覧：F6キー押下時処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

    End Sub


    ''' <summary>
    ''' F7キー押下時処理
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub


    ''' <summary>
    ''' F8キー押下時処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

    End Sub


    ''' <summary>
    ''' F9キー押下時処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

    End Sub


    ''' <summary>
    ''' F10キー押下時処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""
        Dim vPrinterNm As String = ""

        Try
            ' An empty grid stops before the form is disabled; the Finally still runs, so the
            ' default printer is reset and the message is shown.
            If ResultSpread.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If
            ' The form stays disabled with a wait cursor while output runs; the Finally re-enables
            ' it on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The operation log records the search conditions from m_Joken; when both allocation
            ' flags are set, both labels are joined into one text.
            FK01_WriteOpeLog("印刷", "仕入日: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & _
                             ", 仕入先コード: " & m_Joken.SirskCd & _
                             ", 商品コード: " & m_Joken.HinCdFr & " ～ " & m_Joken.HinCdTo & _
                             ", 配賦: " & If(m_Joken.chkHaifu_Sumi, "配賦済", "") & _
                             If(m_Joken.chkHaifu_Mi, "　未配布", ""))

            'デザインファイルチェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The message includes the full template path, so the user can see which file is
                ' missing.
                strErrMsg = "デザインファイルがありません" & vbNewLine & _
                            "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            'プリンター存在チェック & デフォルトプリンタの退避
            If CheckZenkaiPritner(vPrinterNm, strErrMsg) < 0 Then
                ' CheckZenkaiPritner shows its own message box when no printer is usable, so
                ' strErrMsg stays empty here unless an exception occurred.
                Exit Try
            End If

            ' The chosen printer becomes the system default while printing; vPrinterNm can be
            ' empty when preview is checked.
            FK01_SetDefaultPrinter(vPrinterNm) 'プリンター切り替え

            '印刷関数コールA4横出力
            If PrintCommon(False, strErrMsg) < 0 Then
                ' On success, XlsxReport1 holds the finished document that the preview form reads
                ' below.
                Exit Try
            End If

            ' The preview form receives the sheet name, a base path in the temp folder and the
            ' chosen printer.
            Dim frm As New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\輸入経費リスト", vPrinterNm)

            frm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            ' The preview checkbox decides between a preview dialog and direct printing of the
            ' same document.
            If chkPreview.Checked = True Then
                frm.ShowDialog(Me)
            Else
                frm.PrintDirect()
            End If
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType().ToString() & vbNewLine & st.GetMethod().Name()
        Finally
            ' This runs even on the no-data exit, so the saved default printer is always restored.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm) 'プリンター元に戻す
            ' m_frmSyori is Nothing when PrintCommon has already closed it or never created it;
            ' the Close call then throws, and the empty Catch absorbs that.
            Try
                FK01_FncToTopGamen(Me.Handle, "")
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch oExcept As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' F11キー押下時処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""
        Try
            ' Same no-data check as F10; nothing is exported from an empty grid.
            If ResultSpread.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Same log as the print path, labelled for Excel output.
            FK01_WriteOpeLog("エクセル", "仕入日: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & _
                             ", 仕入先コード: " & m_Joken.SirskCd & _
                             ", 商品コード: " & m_Joken.HinCdFr & " ～ " & m_Joken.HinCdTo & _
                             ", 配賦: " & If(m_Joken.chkHaifu_Sumi, "配賦済", "") & _
                                          If(m_Joken.chkHaifu_Mi, "　未配布", ""))


            '条件
            m_prtJoken.Length = 0
            ' Setting Length to 0 clears the StringBuilder. AppendLine puts each condition on its
            ' own line here, while PrintCommon uses Append for a single line. The allocation line
            ' follows the checkboxes, not m_Joken, and is left out when neither box is checked.
            m_prtJoken.AppendLine(ReportTypeCombo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("仕入日: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.AppendLine("仕入先ｺｰﾄﾞ: " & m_Joken.SirskCd & " ")
            m_prtJoken.AppendLine("商品ｺｰﾄﾞ: " & m_Joken.HinCdFr & "～" & m_Joken.HinCdTo & " ")
            If chkHaifu_Sumi.Checked = True AndAlso chkHaifu_Mi.Checked = True Then
                m_prtJoken.AppendLine("配賦: 配賦済、未配賦")
            ElseIf chkHaifu_Sumi.Checked = True Then
                m_prtJoken.AppendLine("配賦: 配賦済のみ")
            ElseIf chkHaifu_Mi.Checked = True Then
                m_prtJoken.AppendLine("配賦: 未配賦のみ")
            End If

            ' The grid and the condition text go to SetExceDirectOut; any error comes back in
            ' strErrMsg and is shown in the Finally.
            SetExceDirectOut(Me, C_XLS_SHEET_NM, ResultSpread, m_prtJoken, strErrMsg) 'エクセルを直接開く
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType().ToString() & vbNewLine & st.GetMethod().Name()
        Finally
            ' This path creates no progress form; if m_frmSyori is Nothing, the Close throws and
            ' the empty Catch absorbs it.
            Try
                FK01_FncToTopGamen(Me.Handle, "")
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch oExcept As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 印刷プリンタの取得
    ''' </summary>
    ''' <param name="PO_PrinterNm">印刷プリンタ</param>
    ''' <returns>0:正常終了 -255:異常終了</returns>
    ''' <update>2021/02/05 WANプリンタはAC用紙設定で設定する</update>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, _
                                        ByRef PO_ErrMsg As String) As Integer
        Dim strGetPrinter As String
        Const FncNm As String = "CheckZenkaiPritner"

        ' The result stays -255 unless the end of the Try is reached; on the no-printer exit,
        ' PO_ErrMsg is left unset.
        CheckZenkaiPritner = -255
        Try
            PO_PrinterNm = ""
            Dim strZenkaiPrinterBk As String = ""
            Dim strZenkaiPrinter As String = ""
            Dim bytWanLocalVisible As Boolean = False

            ' The printer used last time is read from the program INI file, in a section named
            ' after this form, under key m_iniKeyPrinterNm.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm, strZenkaiPrinter)

            '当該PG=>全般=>getprinter()に一番最初に設定されたwanプリンタ名を取得
            strGetPrinter = ""
            ' Com02_CheckWanPrinter returns a printer name and can also fill strZenkaiPrinterBk;
            ' that second name is used when the returned name is empty.
            strGetPrinter = Com02_CheckWanPrinter(strZenkaiPrinter, strZenkaiPrinterBk, bytWanLocalVisible)

            '取得したwanプリンタが利用可能か否か
            If strGetPrinter = "" Then
                'あり=>wanを利用
                strGetPrinter = strZenkaiPrinterBk
                ' An empty printer name is accepted only when preview is on; then the method still
                ' returns 0, so direct printing is the only case that requires a printer.
                If chkPreview.Checked = False And strGetPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If
            PO_PrinterNm = strGetPrinter
            CheckZenkaiPritner = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' This method has no Finally; the caller is responsible for showing PO_ErrMsg.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType().ToString() & vbNewLine & st.GetMethod().Name()
        End Try
    End Function


    ''' <summary>
    ''' プレビュー/印刷共通処理
    ''' </summary>
    ''' <returns>0:正常終了 -255:異常終了</returns>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, _
                                   ByRef PO_ErrMsg As String) As Integer

        Const FncNm As String = "PrintCommon"

        PrintCommon = -255
        Try
            PO_ErrMsg = ""

            ' The template is checked again here, so any caller of PrintCommon stops before the
            ' report file is opened.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine & _
                            "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' The progress form must exist before PrintData, which sets its bar, counts up on it
            ' and reads its cancel flag.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})

            ' The conditions are joined into one line with trailing spaces; MakeNewPage writes
            ' this text into the header of every page.
            m_prtJoken.Length = 0
            m_prtJoken.Append(ReportTypeCombo.SelectedItem.Text & " ")
            m_prtJoken.Append("仕入日: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.Append("仕入先ｺｰﾄﾞ: " & m_Joken.SirskCd & " ")
            m_prtJoken.Append("商品ｺｰﾄﾞ: " & m_Joken.HinCdFr & "～" & m_Joken.HinCdTo & " ")
            If chkHaifu_Sumi.Checked = True AndAlso chkHaifu_Mi.Checked = True Then
                m_prtJoken.Append("配賦: 配賦済、未配賦")
            ElseIf chkHaifu_Sumi.Checked = True Then
                m_prtJoken.Append("配賦: 配賦済のみ")
            ElseIf chkHaifu_Mi.Checked = True Then
                m_prtJoken.Append("配賦: 未配賦のみ")
            End If

            ' Detail rows start at template row 8; PrintData and PrintKeisen work out sheet rows
            ' from this value.
            m_Design_StartRow = 8
            ' The design sheet depends on the chosen print order, and any other order uses the
            ' default sheet.
            Select Case m_Joken.Tyohyo
                Case ExpenseListImport.PrintOrderKind.DenNo
                    m_Design_ShtNm = C_XLS_SHEET_NM_DEN_NO
                Case ExpenseListImport.PrintOrderKind.SirskCd
                    m_Design_ShtNm = C_XLS_SHEET_NM_SIRSK_CD
                Case Else
                    m_Design_ShtNm = C_XLS_SHEET_NM
            End Select
            ' The column count, repeated page rows and detail rows per page all come from fixed
            ' constants; PrintData's page breaks depend on m_Design_MeiCnt.
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_MeiCnt = C_DSN_MEI_CNT

            'Excel出力処理
            If PrintData(PI_ForExcel) < 0 Then
                ' PrintData shows its own errors, so PO_ErrMsg stays empty here; the progress form
                ' is left open and is closed in the caller's Finally.
                Exit Try
            End If

            ' Brings this form back to the front once output is done.
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' Returned only after PrintData has succeeded and the progress form has been closed.
            PrintCommon = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType().ToString() & vbNewLine & st.GetMethod().Name()
        End Try
    End Function

    ''' <summary>
    ''' データ印刷処理
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim T As DataTable
        Dim r As DataRow
        Dim strErrMsg As String = ""
        Dim intPageNo As Integer
        Dim intToPageDiff As Integer
        Dim i As Integer
        Dim j As Integer
        Const FncNm As String = "PrintData"

        PrintData = -255
        Try
            With XlsxReport1
                '処理中... ﾊﾞｰの表示
                T = _dataSet.Tables(0)
                ' The progress bar's maximum is the row count of the first table; each loop pass
                ' moves it up by one.
                m_frmSyori.SetBarValue(T.Rows.Count, 0, 0)

                ' The report is built from the template file, and Start and File open it in Create
                ' mode.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(ReportMode.Create, C_XLS_SHEET_NM)
                .Report.File()


                intPageNo = 1
                ' The first page is opened before the loop, so the loop only opens pages from the
                ' second row on.
                MakeNewPage(intPageNo, _dataSet.Tables(0).Rows(0), _dataSet.Tables(0).TableName, PI_ForExcel) 'シートのコピー

                T = _dataSet.Tables(0)
                ' m_xlsOutRowCount is the row offset on the current page; the bold step and
                ' PrintKeisen turn it into a sheet row.
                m_xlsOutRowCount = 0 '先頭に戻る

                For i = 0 To (T.Rows.Count - 1)
                    r = T.Rows(i)
                    If i <> 0 Then
                        ' A page break comes before writing once the page holds m_Design_MeiCnt
                        ' rows. If that were 3, rows 0 to 2 would go at offsets 0 to 2; at i=3 the
                        ' count is 3, so page 2 opens and the offset goes back to 0.
                        If intToPageDiff >= m_Design_MeiCnt Then
                            intPageNo += 1
                            MakeNewPage(intPageNo, T.Rows(i), T.TableName, PI_ForExcel) 'シートのコピー
                            intToPageDiff = 0
                            m_xlsOutRowCount = 0 '先頭に戻る
                        End If
                    End If

                    '数値（小数あり）表示形式設定
                    .Cell("**数量", 0, intToPageDiff).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**重量", 0, intToPageDiff).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**配賦後単価", 0, intToPageDiff).Attr.Format = gstrFmtTankaSyosuDisp
                    .Cell("**税抜額", 0, intToPageDiff).Attr.Format = "#,##0"
                    .Cell("**関税", 0, intToPageDiff).Attr.Format = "#,##0"
                    .Cell("**諸経費", 0, intToPageDiff).Attr.Format = "#,##0"
                    .Cell("**その他", 0, intToPageDiff).Attr.Format = "#,##0"
                    .Cell("**配賦後金額", 0, intToPageDiff).Attr.Format = "#,##0"

                    ' GOKEI_ROW 0 marks a detail row. Any other value is a total row, which gets
                    ' only the name and amount columns.
                    If CInt(r.Item("GOKEI_ROW")) = 0 Then
                        .Cell("**仕入日", 0, intToPageDiff).Value = Com06_DayFmt(CStr(r("DEN_YMD")))
                        .Cell("**仕入伝票No", 0, intToPageDiff).Value = CStr(r("DEN_NO"))
                        .Cell("**仕入先コード", 0, intToPageDiff).Value = CStr(r("SIRSK_CD")).Trim
                        .Cell("**仕入先略名", 0, intToPageDiff).Value = CStr(r("SIRSK_RM")).Trim
                        .Cell("**商品コード", 0, intToPageDiff).Value = CStr(r("HIN_CD")).Trim
                        .Cell("**品名", 0, intToPageDiff).Value = CStr(r("HIN_NM1")).Trim
                        .Cell("**規格・型番", 0, intToPageDiff).Value = CStr(r("KIKAKU")).Trim
                        .Cell("**LotNo", 0, intToPageDiff).Value = CStr(r("LOT_NO")).Trim
                        .Cell("**税抜額", 0, intToPageDiff).Value = r("ZEIOFF")
                        .Cell("**関税", 0, intToPageDiff).Value = r("KANZEI")
                        .Cell("**諸経費", 0, intToPageDiff).Value = r("SYOKEIHI")
                        .Cell("**その他", 0, intToPageDiff).Value = r("SONOTA")
                        ' The amount after allocation is HAIFU_KIN plus ZEIOFF as Decimal, for
                        ' example 1,200 + 10,000 = 11,200.
                        .Cell("**配賦後金額", 0, intToPageDiff).Value = CDec(r("HAIFU_KIN")) + CDec(r("ZEIOFF"))
                        .Cell("**数量", 0, intToPageDiff).Value = r("SUR")
                        .Cell("**重量", 0, intToPageDiff).Value = r("JUR")
                        ' When G_TANKA_FL is "K", the unit price cell shows JUR_HAIFU_TANKA; for
                        ' any other flag it shows HAIFU_TANKA.
                        If CStr(r("G_TANKA_FL")) = "K" Then
                            .Cell("**配賦後単価", 0, intToPageDiff).Value = r("JUR_HAIFU_TANKA")
                        Else
                            .Cell("**配賦後単価", 0, intToPageDiff).Value = r("HAIFU_TANKA")
                        End If
                        .Cell("**原単価区分", 0, intToPageDiff).Value = CStr(r("G_TANKA_FL"))

                    Else
                        ' On total rows, the label in HIN_NM1 is written untrimmed.
                        .Cell("**品名", 0, intToPageDiff).Value = CStr(r("HIN_NM1"))
                        .Cell("**税抜額", 0, intToPageDiff).Value = r("ZEIOFF")
                        .Cell("**関税", 0, intToPageDiff).Value = r("KANZEI")
                        .Cell("**諸経費", 0, intToPageDiff).Value = r("SYOKEIHI")
                        .Cell("**その他", 0, intToPageDiff).Value = r("SONOTA")
                        .Cell("**配賦後金額", 0, intToPageDiff).Value = CDec(r("HAIFU_KIN")) + CDec(r("ZEIOFF"))
                    End If

                    '中合計行（中計・小計・計）を太字にする
                    If CInt(r.Item("GOKEI_ROW")) <> 0 Then
                        ' The sheet row is the start row plus rows already written minus one. With
                        ' start row 8, the first row on a page gives 8+0-1=7, and the second gives
                        ' 8.
                        j = m_Design_StartRow + m_xlsOutRowCount - 1
                        ' Columns 1 through m_Design_Cols of that row are set in bold.
                        .Pos(1, j, m_Design_Cols, j).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If

                    '罫線
                    If PrintKeisen() < 0 Then
                        ' PrintKeisen has already shown its error; exiting here leaves the result
                        ' at -255.
                        Exit Try
                    End If

                    ' Both counters start at 0, move up together and reset together at page
                    ' breaks, so they hold the same value throughout the loop.
                    intToPageDiff += 1
                    m_xlsOutRowCount += 1

                    m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form repaint and register the cancel click
                    ' between rows.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        ' Cancelling leaves the result at -255, so PrintCommon stops and
                        ' SubF10Syori neither previews nor prints.
                        strErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next i

                .Report.End()
            End With

            PrintData = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType().ToString() & vbNewLine & st.GetMethod().Name()
        Finally
            Try
                ' Page.End and Report.End are each wrapped in an empty Catch, so ending an already
                ' ended report, as after the End call above, does not throw out of the Finally.
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 指定されたシートが存在しない場合にシートをコピーして作成
    ''' </summary>
    ''' <param name="PI_PageNo">新しいシート名（ページ№+１)</param>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, _
                                 ByVal PI_dr As DataRow, _
                                 ByVal PI_GroupRm As String, _
                                 ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' The return value is never changed, so the function always returns False.
        Dim BlnRet As Boolean = False

        With XlsxReport1
            ' Page 1 starts on the design sheet chosen in PrintCommon under the name "1"; later
            ' pages come from Page.Next(True).
            If PI_PageNo = 1 Then
                .Page.Start(m_Design_ShtNm, "1") '処理中シートを選択
            Else
                .Page.Next(True) 'もくじシート以降、明細ページはデータがあるだけ印刷
            End If
            ' Rows 1 to m_Design_PageRow repeat on each page as its heading area.
            .Page.Repeat(1, m_Design_PageRow) '繰り返し指定

            '見出し作成
            .Cell("**会社コード", 0, 0).Value = gstrKaiCd
            ' The header cells are filled on each new page, since every page needs its own copy.
            .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
            ' The StringBuilder built in PrintCommon is written as the condition text.
            .Cell("**条件", 0, 0).Value = m_prtJoken
            ' The invariant culture keeps the date in yyyy/MM/dd form whatever the machine's
            ' locale.
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            .Cell("**規格・型番タイトル", 0, 0).Value = gstrKIKAKU_TITLE

        End With

        Return BlnRet

    End Function

    ''' <summary>
    ''' 罫線を引く
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim strErrMsg As String = ""
        Dim lineStyle As AdvanceSoftware.VBReport.BorderStyle
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intRight As Integer
        Dim intBottom As Integer

        Const FncNm As String = "PrintKeisen"

        PrintKeisen = -255
        Try
            With XlsxReport1
                lineStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                intLeft = 1
                ' The row is worked out the same way as in PrintData's bold step, and the border
                ' spans columns 1 to m_Design_Cols.
                intTop = m_Design_StartRow + m_xlsOutRowCount - 1
                intRight = intLeft + m_Design_Cols - 1
                intBottom = intTop
                ' Right borders on every cell in the row draw the vertical lines between columns.
                .Pos(intLeft, intTop, intRight, intBottom).Attr.LineRight(lineStyle, xlColor.Black) '縦罫線を引く

                ' The top, bottom, left and right edges are drawn separately so the row gets a
                ' closed outline.
                .Pos(intLeft, intTop, intRight, intTop).Attr.LineTop(lineStyle, xlColor.Black) 'TOP上罫線を引く
                .Pos(intLeft, intBottom, intRight, intBottom).Attr.LineBottom(lineStyle, xlColor.Black) 'ボトム下罫線を引く
                .Pos(intLeft, intTop, intLeft, intBottom).Attr.LineLeft(lineStyle, xlColor.Black) '左罫線を引く
                .Pos(intRight, intTop, intRight, intBottom).Attr.LineRight(lineStyle, xlColor.Black) '縦罫線を引く
            End With
            PrintKeisen = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType().ToString() & vbNewLine & st.GetMethod().Name()
        Finally
            ' Errors are shown here, so PrintData only checks for the -255 return.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function



    ' プレビュー時のエラー処理
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Errors raised by the report component are passed to the shared Com02_JudgeVBReportError.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' 画面項目の読込
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim strErrMsg As String = ""

        Const FncNm As String = "ReadIni"

        ReadIni = -255

        Try

            ' The Try body sets only the return value, so the function returns 0 unless an
            ' exception occurs.
            ReadIni = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType().ToString() & vbNewLine & st.GetMethod().Name()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 画面項目の書込
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim strErrMsg As String = ""

        Const FncNm As String = "WriteIni"

        WriteIni = -255

        Try

            ' The Try body sets only the return value, so the function returns 0 unless an
            ' exception occurs.
            WriteIni = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType().ToString() & vbNewLine & st.GetMethod().Name()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' セルをダブルクリックした場合は、F6キーをコールする
    ''' </summary>
    Private Sub spdBody_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles ResultSpread.CellDoubleClick

        'セルダブルクリックイベントをキャンセル
        e.Cancel = True

        ' After the grid's own double-click handling is cancelled, the F6 handler is called in its
        ' place.
        SubF6Syori()

    End Sub

    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' These are column positions; positions 1 to 4 have no members, and ListEnd is one past
    ''' G_TankaFl.
    ''' </summary>
    Private Enum enmCol As Integer
        DataNo = 0
        HinCd = 5
        HinNm = 6
        Kikaku = 7
        LotNo = 8
        Zeioff = 9
        Kanzei = 10
        Syokeihi = 11
        Sonota = 12
        HaifuKin = 13
        Sur = 14
        Jur = 15
        HaifuTanka = 16
        G_TankaFl = 17
        ListEnd = 18
    End Enum

End Class
