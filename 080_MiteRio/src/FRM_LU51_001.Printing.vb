' Turns the rows shown in the spdMain grid into the order cost report, either printed through a
' preview form or exported to Excel, and writes an operation log entry for each run. For printing,
' SubF10Syori picks a printer. PrintCommon then chooses the total or detail layout from
' MDL_LU51_Main.m_Joken.Tyohyo, builds the condition text in m_prtJoken and hands off to
' PrintData_Gokei or PrintData_Meisai, which fill the XlsxReport1 template one grid row at a time.
' SubF10Syori fetches the finished document by the name "受注No別原価表" that the data routines pass to
' Report.Start, so those strings must match. The progress form m_frmSyori, the m_Design_* layout
' fields and m_xlsOutRowCount are shared across these methods, and the Finally blocks of both
' button handlers close the progress form if it is still open.
Partial Public Class FRM_LU51_001
    Inherits FRM_COM01_001

#Region "Const"
    '帳票シート名

    '帳票列数
    '帳票行数

    '帳票列数
    '帳票行数

#End Region

#Region "Var"
    '帳票抬頭（条件）
    '帳票名

#End Region


#Region "ボタン押下処理"
    ''' <summary>
    ''' ファンクション１０（印刷）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        ' Set only by the Catch. The Finally shows it once, after the form is enabled again.
        Dim strErrMsg As String = ""
        Try
            '２重起動抑止のために使用不可にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '操作ログ出力
            Select Case True
                ' The four branches differ only in which radio button's caption starts the log
                ' text. If no radio button is checked, nothing is logged.
                Case Me.radJyuNoGokei.Checked
                    FK01_WriteOpeLog("印刷", Me.radJyuNoGokei.Text & ", 受注No: " & Me.txtJyuNoFr.Text & " ～ " & Me.txtJyuNoTo.Text & ", 受注日: " & Me.txtJyuYmdFr.Text & " ～ " & Me.txtJyuYmdTo.Text)
                Case Me.radJyuNoMeisai.Checked
                    FK01_WriteOpeLog("印刷", Me.radJyuNoMeisai.Text & ", 受注No: " & Me.txtJyuNoFr.Text & " ～ " & Me.txtJyuNoTo.Text & ", 受注日: " & Me.txtJyuYmdFr.Text & " ～ " & Me.txtJyuYmdTo.Text)
                Case Me.radJyuLineNoGokei.Checked
                    FK01_WriteOpeLog("印刷", Me.radJyuLineNoGokei.Text & ", 受注No: " & Me.txtJyuNoFr.Text & " ～ " & Me.txtJyuNoTo.Text & ", 受注日: " & Me.txtJyuYmdFr.Text & " ～ " & Me.txtJyuYmdTo.Text)
                Case Me.radJyuLineNoMeisai.Checked
                    FK01_WriteOpeLog("印刷", Me.radJyuLineNoMeisai.Text & ", 受注No: " & Me.txtJyuNoFr.Text & " ～ " & Me.txtJyuNoTo.Text & ", 受注日: " & Me.txtJyuYmdFr.Text & " ～ " & Me.txtJyuYmdTo.Text)
            End Select

            Dim strZenkaiPrinterName As String = ""
            '前回使ったプリンターの存在チェック
            Dim PrinterWanName As String = ""
            Dim blnPrtInstall As Boolean = False
            ' The printer used last time is read from this form's section of the program INI file.
            ' Com02_CheckWanPrinter returns a printer name or an empty string, and also fills
            ' PrinterWanName.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinterName)
            Dim DefaultPrinterNm As String = ""
            DefaultPrinterNm = Com02_CheckWanPrinter(strZenkaiPrinterName, PrinterWanName, blnPrtInstall)
            If DefaultPrinterNm = "" Then
                ' If the check gave no name, PrinterWanName is tried instead. With preview on, an
                ' empty name is still let through so the report can be viewed without a printer.
                DefaultPrinterNm = PrinterWanName
                'プレビュー以外の場合
                If Me.chkPreview.Checked <> True And DefaultPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "受注No別原価表", MessageBoxButtons.OK)
                    ' Exit Sub inside the Try still runs the Finally, which restores the default
                    ' printer and re-enables the form. strErrMsg is empty, so no second message
                    ' appears.
                    Exit Sub
                End If
            End If

            ' The Finally passes FK01.gstrDefaultPrinterNm back to FK01_SetDefaultPrinter on every
            ' exit path, so this setting lasts only for this job.
            Call FK01_SetDefaultPrinter(DefaultPrinterNm)

            ' False marks the run as printing, not Excel. A negative result means the template was
            ' missing, an exception occurred, or a data routine failed or was cancelled. Those
            ' routines show their own message, so the report is not previewed or printed.
            If PrintCommon(False, strErrMsg) < 0 Then
                Exit Sub
            End If

            '帳票出力
            Dim frmRptPrv As FRM_COM01_Preview
            ' The temp path and chosen printer go to the preview form. The GetDocument name must
            ' equal the name used in Report.Start.
            frmRptPrv = New FRM_COM01_Preview("受注No別原価表", gstrMyTmpDirNm & "\受注No別原価表", DefaultPrinterNm)
            frmRptPrv.SetDocument(XlsxReport1.GetDocument("受注No別原価表"))
            ' Preview shows the document modally. Otherwise it is sent straight to
            ' DefaultPrinterNm.
            If chkPreview.Checked Then
                frmRptPrv.ShowDialog(Me)
            Else
                frmRptPrv.PrintDirect()
            End If
            frmRptPrv.Dispose()
            frmRptPrv = Nothing

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this class
            ' and SubF10Syori rather than the method that threw.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
            vbCrLf & st.GetMethod.Name
        Finally
            Call FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Try
                ' m_frmSyori is still set when PrintCommon exits early or throws, because
                ' PrintCommon closes it only on success. Errors while closing are swallowed so the
                ' form is always re-enabled.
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
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "エクセル出力"
    ''' <summary>
    ''' ファンクション１１（エクセル出力）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""

        Try
            ' An empty grid is reported through strErrMsg. Exit Sub runs the Finally, which shows
            ' the message.
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            '操作ログ出力
            Dim strTitle As String = "受注No別合計表"
            ' The title follows the report type saved in m_Joken, not the radio buttons as in
            ' SubF10Syori. Any value other than the first three gets the line-No detail title.
            Select Case MDL_LU51_Main.m_Joken.Tyohyo
                Case MDL_LU51_001.TyohyoSyu.JyuNoGokei ' "1:受注No別合計表"
                    strTitle = "受注No別合計表"
                Case MDL_LU51_001.TyohyoSyu.JyuNoMeisai ' "2:受注No別明細表"
                    strTitle = "受注No別明細表"
                Case MDL_LU51_001.TyohyoSyu.JyuLineNoGokei ' "3:受注行No別合計表"
                    strTitle = "受注行No別合計表"
                Case Else ' "4:受注行No別明細表"
                    strTitle = "受注行No別明細表"
            End Select
            FK01_WriteOpeLog("印刷", strTitle & ", 受注No: " & Me.txtJyuNoFr.Text & " ～ " & Me.txtJyuNoTo.Text & ", 受注日: " & Me.txtJyuYmdFr.Text & " ～ " & Me.txtJyuYmdTo.Text)

            '２重起動抑止のために使用不可にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '帳票抬頭 
            m_prtJoken.Length = 0
            ' Each condition gets its own line through AppendLine, unlike PrintCommon. Length = 0
            ' first clears text left from an earlier print or export.
            m_prtJoken.AppendLine("受注No: " & MDL_LU51_Main.m_Joken.JyuNoFr & "～" & MDL_LU51_Main.m_Joken.JyuNoTo & " ")
            m_prtJoken.AppendLine("受注日: " & Com06_DayFmt(MDL_LU51_Main.m_Joken.JyuYmdFr) & "～" & Com06_DayFmt(MDL_LU51_Main.m_Joken.JyuYmdTo) & " ")
            Select Case MDL_LU51_Main.m_Joken.NouhinStatus
                Case MDL_LU51_001.NohinStatus.Zan ' "1:受注残"
                    m_prtJoken.AppendLine("納品状況: 受注残")
                Case MDL_LU51_001.NohinStatus.Sumi ' "2:売上済み"
                    m_prtJoken.AppendLine("納品状況: 売上済み")
                    ' The fully-delivered note is added only under the sold status. For example,
                    ' status Sumi with NouhinKanno True gives "納品状況: 売上済み" followed by "(完納)" on
                    ' the next line.
                    If MDL_LU51_Main.m_Joken.NouhinKanno Then m_prtJoken.AppendLine("(完納)")
                Case Else
                    m_prtJoken.AppendLine("納品状況: 全て")
            End Select
            'Excel出力
            Call SetExceDirectOut(Me, strTitle, Me.spdMain, m_prtJoken, strErrMsg)
            ' Excel output reads the grid directly through SetExceDirectOut and does not use the
            ' XlsxReport1 template. Exit Sub still runs the Finally, which shows anything left in
            ' strErrMsg.
            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                vbCrLf & st.GetMethod.Name
        Finally
            Try
                ' Closes a progress form if one is still open after export, bringing the top
                ' screen forward first. Any error while closing is ignored.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "") 'Excel出力後トップ画面表示
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "印刷処理"
    ''' <summary>
    ''' 印刷処理 
    ''' </summary>
    ''' <param name="PI_ForExcel">Excel</param>
    ''' <param name="PO_ErrMsg"> エラーメッセージ</param>
    ''' <returns>(-255:異常終了 0:正常終了)</returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim strFilePath As String = ""    '作業ファイルフルパス名称
        Dim intRtn As Integer
        ' Every exit before the last line of the Try returns -255, including the Catch. Only a
        ' full run sets 0.
        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            strFilePath = gstrXlsDirNm & "\" & m_ExcelTemplateNm ' "LU51.xlsx"
            ' A non-zero result from Com05_CheckFileExist means the template is missing. The
            ' message includes the expected full path.
            If Com05_CheckFileExist(strFilePath, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Function
            End If

            '進捗情報
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            ' The progress form created just above lives in the class field. It is closed below on
            ' success; otherwise the caller's Finally closes it. The data routines pass it the
            ' grid row count.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Same conditions as the Excel export, but joined on one line with Append because the
            ' text goes into the **条件 cell.
            m_prtJoken.Length = 0
            m_prtJoken.Append("受注No: " & MDL_LU51_Main.m_Joken.JyuNoFr & "～" & MDL_LU51_Main.m_Joken.JyuNoTo & " ")
            m_prtJoken.Append("受注日: " & Com06_DayFmt(MDL_LU51_Main.m_Joken.JyuYmdFr) & "～" & Com06_DayFmt(MDL_LU51_Main.m_Joken.JyuYmdTo) & " ")
            Select Case MDL_LU51_Main.m_Joken.NouhinStatus
                Case MDL_LU51_001.NohinStatus.Zan ' "1:受注残"
                    m_prtJoken.Append("納品状況: 受注残")
                Case MDL_LU51_001.NohinStatus.Sumi ' "2:売上済み"
                    m_prtJoken.Append("納品状況: 売上済み")
                    If MDL_LU51_Main.m_Joken.NouhinKanno Then m_prtJoken.Append("(完納)")
                Case Else
                    m_prtJoken.Append("納品状況: 全て")
            End Select

            ' Both total reports share start row 8 and C_DSN_PAGEROW_SUM; only the column count
            ' and sheet name differ. Every other type, including both detail reports, takes the
            ' Else branch with start row 9.
            If MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuNoGokei Or MDL_LU51_Main.m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoGokei Then
                m_Design_StartRow = 8
                m_Design_PageRow = C_DSN_PAGEROW_SUM
                Select Case MDL_LU51_Main.m_Joken.Tyohyo
                    Case MDL_LU51_001.TyohyoSyu.JyuNoGokei ' "1:受注No別合計表"
                        m_Design_Cols = C_DSN_COLS_SUM
                        m_Design_ShtNm = C_XLS_SHEET_NM_SUM
                    Case Else ' "3:受注行No別合計表"
                        m_Design_Cols = C_DSN_COLS_SUM_LINE_NO
                        m_Design_ShtNm = C_XLS_SHEET_NM_SUM_LINE_NO
                End Select
                'データの読み込み 
                intRtn = PrintData_Gokei(PI_ForExcel)
                ' A failed or cancelled data routine has already shown its own message. PO_ErrMsg
                ' stays empty, so the caller adds nothing.
                If intRtn < 0 Then Exit Function 'システムエラー

            Else
                m_Design_StartRow = 9
                m_Design_Cols = C_DSN_COLS_MEI
                m_Design_PageRow = C_DSN_PAGEROW_MEI
                m_Design_ShtNm = C_XLS_SHEET_NM_MEI
                'データの読み込み 
                intRtn = PrintData_Meisai(PI_ForExcel)
                If intRtn < 0 Then Exit Function 'システムエラー
            End If

            'Return Value
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            ' Reached only after a successful data run. Clearing the field here keeps the caller's
            ' Finally from closing the form again.
            m_frmSyori.Close()
            m_frmSyori = Nothing
            PrintCommon = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The exception text goes back to the caller through PO_ErrMsg, and frame 0 names
            ' PrintCommon itself.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                vbCrLf & st.GetMethod.Name
        End Try
    End Function

#Region "印刷処理（合計、過年）データを出力する"
    ''' <summary>
    ''' データ出力
    ''' </summary>
    ''' <param name="PI_ForExcel">Excel</param>
    ''' <returns>(-255:異常終了 0:正常終了)</returns>
    ''' <remarks></remarks>
    Private Function PrintData_Gokei(ByVal PI_ForExcel As Boolean) As Integer
        'ReturnCode
        Dim strMsg As String = ""
        ' Stays -255 on cancellation, a PrintKeisen failure or an exception.
        PrintData_Gokei = -255

        Try
            '帳票項目 
            With XlsxReport1
                Dim shtClsTsuki As FarPoint.Win.Spread.SheetView
                ' Data comes from the displayed text of the grid's active sheet, not from a query.
                ' Each grid row becomes one report row.
                shtClsTsuki = spdMain.ActiveSheet
                m_frmSyori.SetBarValue(shtClsTsuki.RowCount, 0, 0)
                '印刷
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The same name is used by GetDocument in SubF10Syori to fetch this report
                ' afterwards.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Design, "受注No別原価表")
                .Report.File()
                ' The sheet name and page-row count come from the m_Design_* fields set in
                ' PrintCommon, so this routine depends on being called from there.
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)
                '抬頭 
                Select Case True
                    ' Only the line-No total gets line-No titles. UriTiahi swaps the order wording
                    ' for sales wording here and in the two column headings below.
                    Case m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei
                        If m_Joken.UriTiahi = True Then
                            .Cell("**タイトル").Value = "受注行No別売上・原価表（合計表）"
                        Else
                            .Cell("**タイトル").Value = "受注行No別原価表（合計表）"
                        End If
                    Case Else
                        If m_Joken.UriTiahi = True Then
                            .Cell("**タイトル").Value = "受注No別売上・原価表（合計表）"
                        Else
                            .Cell("**タイトル").Value = "受注No別原価表（合計表）"
                        End If
                End Select
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                '帳票見出し
                If m_Joken.UriTiahi = True Then
                    .Cell("**受注日タイトル").Value = "売上日"
                    .Cell("**受注金額タイトル").Value = "売上金額"
                Else
                    .Cell("**受注日タイトル").Value = "受注日"
                    .Cell("**受注金額タイトル").Value = "受注金額"
                End If
                '明細
                m_xlsOutRowCount = 0
                ' m_xlsOutRowCount, reset just above, is the row offset from each ** placeholder
                ' cell. It is shared with KaiPage and PrintKeisen and goes up once per grid row.
                For i As Integer = 0 To shtClsTsuki.RowCount - 1
                    'ヘッダー、フッター出力
                    Dim PI_IsOnlyFooter As Boolean = False
                    Dim PI_ForExcel_ As Boolean = PI_ForExcel
                    Dim PO_LastOutRow As Integer = 0
                    ' KaiPage runs before every row with fresh locals. Its third argument is not
                    ' read afterwards.
                    KaiPage(PI_IsOnlyFooter, PI_ForExcel_, PO_LastOutRow)

                    '表示期間データ
                    Dim LastOutRow As Integer = m_xlsOutRowCount
                    ' Amount cells get a thousands-separator format before their text is written.
                    .Cell("**受注金額", 0, LastOutRow).Attr.Format = "#,##0"
                    .Cell("**仕入金額", 0, LastOutRow).Attr.Format = "#,##0"
                    .Cell("**生産金額", 0, LastOutRow).Attr.Format = "#,##0"
                    .Cell("**粗利金額", 0, LastOutRow).Attr.Format = "#,##0"

                    ' Grid columns for total rows: 1 is the order No, 2 the item name (line-No
                    ' total only), 3 the date, 4 the customer, 5 the staff and 6 to 9 the amounts.
                    ' C_DSN_COLS_SUM and C_DSN_COLS_SUM_LINE_NO also serve as grid column indexes
                    ' for gross profit and its rate.
                    .Cell("**受注No", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 1).Text
                    If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Then
                        .Cell("**受注品名", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 2).Text
                    End If
                    .Cell("**得意先略名", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 4).Text
                    .Cell("**受注日", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 3).Text
                    .Cell("**担当略名", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 5).Text
                    .Cell("**受注金額", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 6).Text
                    .Cell("**仕入金額", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 7).Text
                    .Cell("**生産金額", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 8).Text
                    .Cell("**原価計", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 9).Text
                    .Cell("**粗利金額", 0, LastOutRow).Value = shtClsTsuki.Cells(i, C_DSN_COLS_SUM).Text
                    .Cell("**粗利率", 0, LastOutRow).Value = shtClsTsuki.Cells(i, C_DSN_COLS_SUM_LINE_NO).Text
                    '罫線出力
                    If PrintKeisen(m_xlsOutRowCount, True) < 0 Then
                        Exit Function
                    End If
                    ' The last grid row is bolded across columns 1 to m_Design_Cols. For example,
                    ' with start row 8 and m_xlsOutRowCount 4, row 8 + 4 - 1 = 11 is bolded.
                    If i = shtClsTsuki.RowCount - 1 Then
                        Dim lineRow As Integer
                        lineRow = m_Design_StartRow + m_xlsOutRowCount - 1
                        .Pos(1, lineRow, m_Design_Cols, lineRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If
                    '
                    m_xlsOutRowCount += 1
                    m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form handle its cancel button between rows.
                    ' Cancelling returns -255, and the Finally shows the stop message.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                'ページ終了
                .Page.End()
                ' On success, Page and Report are ended here and again in the Finally, where any
                ' error from the second call is ignored.
                .Report.End()
            End With
            PrintData_Gokei = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                vbCrLf & st.GetMethod.Name
        Finally
            Try
                ' Ends the page and report even after an exception or early exit, so the component
                ' does not stay inside an open report.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                ' This routine shows its own errors, which is why PrintCommon passes no message
                ' back when a data run fails.
                MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "印刷処理（明細）データを出力する"
    ''' <summary>
    ''' データ出力
    ''' </summary>
    ''' <param name="PI_ForExcel">Excel</param>
    ''' <returns>(-255:異常終了 0:正常終了)</returns>
    ''' <remarks></remarks>
    Private Function PrintData_Meisai(ByVal PI_ForExcel As Boolean) As Integer
        'ReturnCode
        Dim strMsg As String = ""
        ' Output offset of the current order's heading row. Subtotal rules are drawn from here,
        ' and it is also passed to KaiPage on every row.
        Dim intStartPosi As Integer = 0
        PrintData_Meisai = -255

        Try
            '帳票項目 
            With XlsxReport1
                Dim shtClsTsuki As FarPoint.Win.Spread.SheetView
                shtClsTsuki = spdMain.ActiveSheet
                m_frmSyori.SetBarValue(shtClsTsuki.RowCount, 0, 0)
                '印刷
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' Same report name and sheet setup as PrintData_Gokei, with the detail layout
                ' fields from PrintCommon.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Design, "受注No別原価表")
                .Report.File()
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)
                '抬頭 
                Select Case True
                    ' Only the line-No detail gets line-No titles. UriTiahi switches the title and
                    ' four headings below to sales wording.
                    Case m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai
                        If m_Joken.UriTiahi = True Then
                            .Cell("**タイトル").Value = "受注行No別売上・原価表（明細表）"
                        Else
                            .Cell("**タイトル").Value = "受注行No別原価表（明細表）"
                        End If
                    Case Else
                        If m_Joken.UriTiahi = True Then
                            .Cell("**タイトル").Value = "受注No別売上・原価表（明細表）"
                        Else
                            .Cell("**タイトル").Value = "受注No別原価表（明細表）"
                        End If
                End Select
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                '帳票見出し
                If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai Then
                    ' The line-No detail labels the number column as No-line No; the order-No
                    ' detail keeps the plain label.
                    .Cell("**受注Noタイトル").Value = "受注No-行No"
                Else
                    .Cell("**受注Noタイトル").Value = "受注No"
                End If
                If m_Joken.UriTiahi = True Then
                    .Cell("**受注日タイトル").Value = "売上日"
                    .Cell("**受注数量タイトル").Value = "売上数量"
                    .Cell("**受注単価タイトル").Value = "売上単価"
                    .Cell("**受注金額タイトル").Value = "売上金額"
                Else
                    .Cell("**受注日タイトル").Value = "受注日"
                    .Cell("**受注数量タイトル").Value = "受注数量"
                    .Cell("**受注単価タイトル").Value = "受注単価"
                    .Cell("**受注金額タイトル").Value = "受注金額"
                End If

                '明細
                m_xlsOutRowCount = 0
                ' Grid text decides the kind of each row. Column 3 non-empty means a subtotal;
                ' otherwise column 4 non-empty means an order heading; both empty means a detail
                ' line. Each kind reads the grid columns differently.
                For i As Integer = 0 To shtClsTsuki.RowCount - 1
                    'ヘッダー、フッター出力
                    Call KaiPage(False, PI_ForExcel, intStartPosi)

                    If shtClsTsuki.Cells(i, 3).Text <> "" Then
                        '小計データ印刷
                        Dim LastOutRow As Integer
                        ' Subtotal and detail rows are written one offset above the current count.
                        ' For example, after a heading at offset 3 the count is 4, so the next
                        ' detail lands on offset 3 in the columns the heading left empty, unless
                        ' KaiPage moves the count.
                        LastOutRow = m_xlsOutRowCount - 1
                        .Cell("**受注金額", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                        .Cell("**受注金額", 0, LastOutRow).Attr.Format = "#,##0"
                        .Cell("**仕入金額", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                        .Cell("**仕入金額", 0, LastOutRow).Attr.Format = "#,##0"
                        .Cell("**生産金額", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                        .Cell("**生産金額", 0, LastOutRow).Attr.Format = "#,##0"
                        .Cell("**出庫金額", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                        .Cell("**出庫金額", 0, LastOutRow).Attr.Format = "#,##0"
                        .Cell("**原価計", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                        .Cell("**原価計", 0, LastOutRow).Attr.Format = "#,##0"

                        ' Column offset -1 puts grid column 4 in the cell left of **受注品名, and
                        ' column 5 goes in the name cell itself.
                        .Cell("**受注品名", -1, LastOutRow).Value = shtClsTsuki.Cells(i, 4).Text
                        .Cell("**受注品名", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 5).Text
                        .Cell("**受注金額", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 8).Text
                        .Cell("**仕入金額", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 16).Text

                        Dim lineRow As Integer
                        lineRow = m_Design_StartRow + m_xlsOutRowCount - 1
                        ' Bolds the same sheet row the subtotal values were just written to,
                        ' across columns 1 to m_Design_Cols.
                        .Pos(1, lineRow, m_Design_Cols, lineRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

                        ' Subtotal kind "2" draws rules from the current offset. Any other kind
                        ' passes intStartPosi, the offset of this order's heading.
                        If shtClsTsuki.Cells(i, 3).Text = "2" Then
                            If PrintKeisen(m_xlsOutRowCount, True) < 0 Then Exit Function
                        Else
                            If PrintKeisen(intStartPosi, True) < 0 Then Exit Function
                        End If

                    Else
                        If shtClsTsuki.Cells(i, 4).Text <> "" Then

                            '見出し
                            Dim LastOutRow As Integer
                            LastOutRow = m_xlsOutRowCount
                            ' Records where this order starts, so later subtotal rules and the
                            ' thick top border begin here.
                            intStartPosi = m_xlsOutRowCount
                            .Cell("**受注No", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 4).Text
                            .Cell("**得意先略名", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 5).Text
                            .Cell("**受注日", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 7).Text
                            .Cell("**担当略名", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 8).Text
                            '見出しを太罫線処理
                            With .Pos(1, m_Design_StartRow + intStartPosi - 1, m_Design_Cols, m_Design_StartRow + (m_xlsOutRowCount - 1))
                                ' Because intStartPosi equals m_xlsOutRowCount here, the range is
                                ' a single row. With start row 9 and offset 3, row 9 + 3 - 1 = 11
                                ' gets a thick top border from column 1 to m_Design_Cols,
                                ' separating orders.
                                .Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thick, AdvanceSoftware.VBReport.xlColor.Automatic)
                            End With
                        Else
                            Dim LastOutRow As Integer
                            LastOutRow = m_xlsOutRowCount - 1
                            .Cell("**受注数量", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            ' Quantity and unit-price cells use the shared decimal-place formats.
                            ' Amounts use whole numbers with separators.
                            .Cell("**受注数量", 0, LastOutRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**受注単価", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**受注単価", 0, LastOutRow).Attr.Format = gstrFmtTankaSyosuDisp
                            .Cell("**受注金額", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**受注金額", 0, LastOutRow).Attr.Format = "#,##0"
                            .Cell("**仕入数量", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**仕入数量", 0, LastOutRow).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**仕入単価", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**仕入単価", 0, LastOutRow).Attr.Format = gstrFmtTankaSyosuDisp
                            .Cell("**仕入金額", 0, LastOutRow).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**仕入金額", 0, LastOutRow).Attr.Format = "#,##0"

                            ' Grid columns for detail rows: 5 is the item, 6 to 8 the order
                            ' quantity, price and amount, 9 the purchase date, 12 the slip type
                            ' and 14 to 16 the purchase quantity, price and amount. The
                            ' C_DSN_COLS_* constants serve as grid indexes for supplier, purchase
                            ' item and purchase type.
                            .Cell("**受注品名", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 5).Text
                            .Cell("**受注数量", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 6).Text
                            .Cell("**受注単価", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 7).Text
                            .Cell("**受注金額", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 8).Text

                            .Cell("**仕入日", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 9).Text
                            .Cell("**仕入先略名", 0, LastOutRow).Value = shtClsTsuki.Cells(i, C_DSN_COLS_SUM).Text
                            .Cell("**仕入品名", 0, LastOutRow).Value = shtClsTsuki.Cells(i, C_DSN_COLS_SUM_LINE_NO).Text
                            .Cell("**伝票種類", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 12).Text
                            .Cell("**仕入種別", 0, LastOutRow).Value = shtClsTsuki.Cells(i, C_DSN_COLS_MEI).Text
                            .Cell("**仕入数量", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 14).Text
                            .Cell("**仕入単価", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 15).Text
                            .Cell("**仕入金額", 0, LastOutRow).Value = shtClsTsuki.Cells(i, 16).Text
                        End If
                    End If

                    '
                    m_xlsOutRowCount += 1

                    ' The count above goes up for every kind of row, headings included, which is
                    ' why subtotal and detail rows subtract one. Cancel is checked after each row,
                    ' as in PrintData_Gokei.
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                'ページ終了
                .Page.End()
                ' Ended here on success and again in the Finally, where any error from the second
                ' call is ignored.
                .Report.End()
            End With
            PrintData_Meisai = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & _
                vbCrLf & st.GetMethod.Name
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                ' As in PrintData_Gokei, errors and cancellation are shown here, not passed back
                ' to PrintCommon.
                MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#End Region

End Class
