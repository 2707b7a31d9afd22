' Lets the stock in/out detail form open a lot in the separate in/out entry program, export data
' to Excel, print the report and export the grid. A double-click launches the entry program and
' then polls an active-program table until it appears. F9, F10 and F11 each disable or mark the
' form as busy and restore it in Finally. They share m_Joken (search criteria), m_prtJoken
' (criteria text) and m_frmSyori (progress window). PrintCommon creates m_frmSyori and closes it
' only on success, so callers close it on failure. PrintDataHyo builds the report in XlsxReport1,
' and SubF10Syori then reads it by the same report name.
Imports System.Reflection
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win

Partial Public Class InOutDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Starts the in/out entry program for the clicked lot and waits for its window to be
    ''' registered. It first checks that the screen is not already shown here and that no other
    ''' terminal holds it. It then polls ReadPgHandle every 100 ms, giving up after 51 results of
    ''' Com01Err.Inv (about 5.1 seconds).
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim cmdLine As String

        Dim PgHandle As IntPtr
        Dim StrMtxNm As String

        Dim strErrMsg As String
        Dim intFncRtn As Integer
        Dim strPgId As String
        Dim strPgNm As String
        Dim blnOthPgCls As Boolean
        Dim strLotNo As String
        Dim intRows As Integer
        strErrMsg = ""

        Try
            ' Nothing happens while m_Joken.SyukeiGokei is set, or when the permission kind allows
            ' neither edit nor inquiry.
            If m_Joken.SyukeiGokei Then
                Exit Sub
            Else
                If Not (FK01_Kengen_CanEdit(_permissionKind) Or FK01.FK01_Kengen_CanSyokai(_permissionKind)) Then
                    Exit Sub
                End If
            End If
            ' A blank first-column cell ends the handler before the form is disabled, so no
            ' cleanup is needed.
            strLotNo = Trim(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
            If strLotNo = "" Then
                Exit Sub
            End If
            ' Finally re-enables the form and resets the cursor on every exit, including each Exit
            ' Sub below.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' The tokens are joined with single spaces in a fixed order: company code, input user,
            ' terminal, terminal name, "0", "即時修正" and finally the lot number.
            cmdLine = gstrKaiCd & " "
            cmdLine = cmdLine & gstrInpMan & " "
            cmdLine = cmdLine & gstrTanmatu & " "
            cmdLine = cmdLine & gstrTanmatuName & " "
            cmdLine = cmdLine & "0" & " "
            cmdLine = cmdLine & "即時修正 "
            cmdLine = cmdLine & strLotNo

            '対象プログラム『入出庫入力』が起動中かチェックする
            intFncRtn = FK01_FncCheckHyojiPG(C_NSKINP_PGID, PgHandle, strErrMsg)
            ' A negative result exits quietly unless the check function put text in strErrMsg,
            ' which Finally then shows.
            If intFncRtn < 0 Then
                Exit Sub
            End If
            If intFncRtn = Com01Def.Com01Err.Inv Then
                MessageBox.Show("入出庫入力画面は表示中です。先に入出庫入力画面を閉じてください", "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Both are output arguments of FK01_FncEntry_PGID; strPgNm supplies the blocking
            ' program's name for the message below.
            StrMtxNm = ""
            strPgNm = ""

            '他端末でPgが起動中かチェックする
            intFncRtn = FK01_FncEntry_PGID(C_NSKINP_PGID, StrMtxNm, strPgNm, strErrMsg, blnOthPgCls)
            ' Any nonzero result stops the launch. Only a positive result replaces strErrMsg with
            ' the other-terminal message; a negative one keeps whatever text the function
            ' returned.
            If intFncRtn <> 0 Then
                If intFncRtn > 0 Then
                    strErrMsg = "他の端末で 『" & strPgNm & "』 が起動されているため、" & vbNewLine &
                                "この端末で 『入出庫入力』 を起動することはできません。"
                End If
                Exit Sub
            End If
            ' Process.Start returns Nothing when no new process is started, and that case is
            ' reported as a launch failure.
            If Process.Start(m_exePath_NskInp, cmdLine) Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbNewLine & strErrMsg
                Exit Sub
            End If
            intRows = 0
            Do
                Threading.Thread.Sleep(100)

                '対象のPGが表示状態になっているか確認する
                intFncRtn = ReadPgHandle(C_NSKINP_PGID, strErrMsg)
                ' 0 means a row with a nonzero HWND now exists; Inv counts as "not yet". Any other
                ' code leaves the handler, and because ReadPgHandle has already shown and cleared
                ' its message, no second box appears.
                Select Case intFncRtn
                    Case 0
                        Exit Do
                    Case Com01Def.Com01Err.Inv
                        intRows = intRows + 1
                        If intRows > 50 Then
                            Exit Do
                        End If
                    Case Else
                        Exit Sub
                End Select
            Loop
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' handler name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                sf.GetMethod.ReflectedType.ToString & vbNewLine &
                sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Queries C14_ACTIVE_PG for this program, terminal and company, and returns 0 if
    ''' ExecuteAdapter reports anything other than an error or Inv. It returns Com01Err.Inv for Inv
    ''' and stays at -255 on errors. It shows its own error message and always hands back an empty
    ''' PO_ErrMsg.
    ''' </summary>
    Private Function ReadPgHandle(PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim intFncRtn As Integer
        Dim dsRead As DataSet = Nothing
        ReadPgHandle = -255
        Try
            PO_ErrMsg = ""

            ' A blank or all-space ID returns -255 without touching the database.
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            ' Only rows with a window handle recorded count as the program being shown.
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes are doubled so each value stays inside its SQL string literal; the
            ' terminal and company come from FK01 globals.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            dsRead = New DataSet
            intFncRtn = gcnnMain.ExecuteAdapter(strSQL, dsRead, "")

            If intFncRtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If
            ' Only Inv is singled out. Every other non-negative ExecuteAdapter result counts as
            ' found.
            If intFncRtn = Com01Def.Com01Err.Inv Then
                ReadPgHandle = Com01Def.Com01Err.Inv
            Else
                ReadPgHandle = 0
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                sf.GetMethod.ReflectedType.ToString & vbNewLine &
                sf.GetMethod.Name
        Finally
            ' Clearing the message after showing it stops the caller from showing the same text
            ' again.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try
    End Function

#Region "F5:"

    ''' <summary>
    ''' This override has an empty body, so pressing F5 on this form does nothing; F6 and F8 below
    ''' are the same.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

#End Region

#Region "F6:"

    Protected Overrides Sub SubF6Syori()

    End Sub
#End Region

#Region "F8:"

    Protected Overrides Sub SubF8Syori()

    End Sub

#End Region

#Region "F9:"

    ''' <summary>
    ''' Excel export. It validates the input, sets the export columns and asks the user in
    ''' FRM_FK12_001. After OK it copies the screen criteria into m_Joken, fetches data with
    ''' GetExportData and writes it with Export_ExcelDirect. A progress window allows cancelling
    ''' before the write.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        Dim strErrMsg As String
        Dim intFncRtn As Integer
        Dim dsExport As DataSet = Nothing

        Dim frmExport As FRM_FK12_001 = Nothing

        strErrMsg = ""

        Try
            intFncRtn = FncErrCheck()
            If intFncRtn < 0 Then
                Exit Sub
            End If
            SubSetExportCol_Edit()
            SubSetExportCol_Pivt()

            frmExport = New FRM_FK12_001("LZ01", "入出庫明細表")
            ' F9 stays marked in use while the dialog is open. It is restored after OK, and
            ' Finally restores it again on cancel or error.
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
            If frmExport.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            ' The dialog is disposed here only after OK. On cancel, Finally closes and disposes it.
            frmExport.Dispose()
            ' Clearing the variable makes the Finally cleanup skip a dialog that is already
            ' disposed.
            frmExport = Nothing
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)

            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)

            ' m_Joken is overwritten with the current control values. Printing and the
            ' double-click check read this same field afterwards.
            With m_Joken
                ' If a combo box has no selected item, this access throws and the Catch reports
                ' it.
                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text
                .InYmdFr = Trim(txtInYmdFr.Text)
                .InYmdTo = Trim(txtInYmdTo.Text)
                .OutYmdFr = Trim(txtOutYmdFr.Text)
                .OutYmdTo = Trim(txtOutYmdTo.Text)
                .SyoriKbn = CStr(cboSyoriKbn.SelectedItem.Tag)
                .HinCdFr = txtHinCdFr.Text
            End With
            dsExport = New DataSet
            intFncRtn = GetExportData(dsExport, strErrMsg)
            If intFncRtn < 0 Then
                Exit Sub
            End If
            ' Inv from GetExportData and a zero-row first table are reported with different
            ' messages, but both stop before writing.
            If intFncRtn = Com01Def.Com01Err.Inv Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            If dsExport.Tables(0).Rows.Count = 0 Then
                strErrMsg = "出力データは０件でした。"
                Exit Sub
            Else
                ' One progress step plus DoEvents lets a Cancel click be processed before the
                ' write starts.
                m_frmSyori.CountUp(0)
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Sub
                End If
                intFncRtn = Export_ExcelDirect(dsExport, gstrFK12_ExportFileNm, strErrMsg)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                sf.GetMethod.ReflectedType.ToString & vbNewLine &
                sf.GetMethod.Name
        Finally
            ' Each cleanup step has its own Try so one failure cannot skip the rest. The progress
            ' window closes only after this form is brought back to the top.
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)

            Try
                If Not dsExport Is Nothing Then
                    dsExport.Dispose()
                    dsExport = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not frmExport Is Nothing Then
                    frmExport.Close()
                    frmExport.Dispose()
                    frmExport = Nothing
                End If
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "F10:"

    ''' <summary>
    ''' Prints or previews the report. It takes the printer used last time from the ini section
    ''' named after this form and checks it with Com02_CheckWanPrinter. If that fails it falls back
    ''' to the default that call suggests. It makes the chosen printer the default while PrintCommon
    ''' builds the report, and Finally restores gstrDefaultPrinterNm.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String
        Dim intFncRtn As Integer

        Dim strPrinterName As String
        Dim frmPreView As FRM_COM01_Preview
        Dim strDefaultPrinterFromWanPrinter As String
        Dim blnUseWanPrinter As Boolean
        Dim strUsePrinterName As String

        strErrMsg = ""

        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "印刷するデータがありません"
                Exit Sub
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            strPrinterName = ""
            blnUseWanPrinter = False
            strDefaultPrinterFromWanPrinter = ""
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPrinterName)
            strUsePrinterName = ""
            strUsePrinterName = Com02_CheckWanPrinter(strPrinterName, strDefaultPrinterFromWanPrinter, blnUseWanPrinter)
            If strUsePrinterName = "" Then
                strUsePrinterName = strDefaultPrinterFromWanPrinter
                ' With preview checked, an empty printer name is allowed and printing continues.
                If chkPreview.Checked = False And strUsePrinterName = "" Then
                    ' This exit leaves strErrMsg empty, so Finally shows no second message, but it
                    ' still restores the default printer.
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbNewLine & "プリンタを設定してください", "入出庫明細表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            FK01_SetDefaultPrinter(strUsePrinterName)
            intFncRtn = PrintCommon(False, strErrMsg)

            If intFncRtn < 0 Then
                Exit Sub
            End If
            ' The inner Finally disposes the preview window whether it is shown or prints
            ' directly.
            frmPreView = New FRM_COM01_Preview("入出庫明細表", gstrMyTmpDirNm & "\入出庫明細表", strUsePrinterName)
            Try
                ' The name must match the one given to Report.Start in PrintDataHyo, which is
                ' where this document is built.
                frmPreView.SetDocument(XlsxReport1.GetDocument("入出庫明細表"))
                If chkPreview.Checked Then
                    frmPreView.ShowDialog(Me)
                Else
                    frmPreView.PrintDirect()
                End If
            Finally
                frmPreView.Dispose()
                frmPreView = Nothing
            End Try

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                sf.GetMethod.ReflectedType.ToString & vbNewLine &
                sf.GetMethod.Name
        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' PrintCommon closes m_frmSyori only on success, so this closes the one a failed
                ' build leaves open.
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report. It needs the template under gstrXlsDirNm, rebuilds the criteria text in
    ''' m_prtJoken and opens a progress window, then calls PrintDataGokei or PrintDataHyo depending
    ''' on m_Joken.SyukeiGokei. It returns 0 only after closing the progress window; any failure
    ''' returns -255 and leaves the window to the caller.
    ''' </summary>
    Protected Function PrintCommon(PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim intFncRtn As Integer

        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            ' Any nonzero result means the template file is missing.
            intFncRtn = Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False)

            If intFncRtn <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If
            ' Setting Length to 0 empties the StringBuilder, which is reused by every run and by
            ' F11.
            m_prtJoken.Length = 0

            ' The text stays on one line. For example, with Key(1) "倉庫", Key(2) blank and Key(3)
            ' "品目" the keys part is "倉庫順 品目順 ".
            m_prtJoken.Append("入庫日: " & Com06.Com06_DayFmt(m_Joken.InYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.InYmdTo) & " ")
            m_prtJoken.Append("出庫日: " & Com06.Com06_DayFmt(m_Joken.OutYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.OutYmdTo) & " ")
            If Trim(m_Joken.Key(1)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(1) & "順 ")
            End If
            If Trim(m_Joken.Key(2)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(2) & "順 ")
            End If
            If Trim(m_Joken.Key(3)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(3) & "順 ")
            End If

            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)

            If m_Joken.SyukeiGokei Then
                intFncRtn = PrintDataGokei()
                If intFncRtn < 0 Then
                    Exit Try
                End If
            Else
                intFncRtn = PrintDataHyo(PI_ForExcel)
                If intFncRtn < 0 Then
                    Exit Try
                End If
            End If

            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing
            PrintCommon = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                sf.GetMethod.ReflectedType.ToString & vbNewLine &
                sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Writes the detail report as a control break on up to three keys from _dataSet.Tables(0).
    ''' Before each row it compares keys with the previous row and writes subtotal rows from level 3
    ''' down to the level that changed. After the last row it writes levels 3 down to 0. Rows(0) is
    ''' read first, so an empty table throws and is reported by the Catch.
    ''' </summary>
    Private Function PrintDataHyo(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErrMsg As String
        Dim rowCtr As Integer
        Dim intFncRtn As Integer

        Dim objReport As CellReport
        Dim prevKeySetLv As Integer
        Dim curKeySetLv As Integer
        Dim i As Integer
        Dim j As Integer
        Dim blnSyoKeiVis As Boolean
        Dim tblOut As DataTable

        strErrMsg = ""
        PrintDataHyo = -255

        Try
            ' For the first row SetPreKey receives the full range, 3 down to 1.
            prevKeySetLv = 3
            curKeySetLv = 1

            For j = 0 To 3
                ' All four accumulators, levels 0 to 3, start from zero on each run.
                _subtotals(j).Initialize()
            Next
            tblOut = _dataSet.Tables(0)
            intFncRtn = SetPreKey(tblOut.Rows(0), strErrMsg, prevKeySetLv, curKeySetLv)
            If intFncRtn < 0 Then
                Exit Try
            End If

            objReport = XlsxReport1

            m_frmSyori.SetBarValue(tblOut.Rows.Count, 0, 0)

            objReport.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            objReport.Report.Start(ReportMode.Normal, "入出庫明細表")
            objReport.Report.File()

            objReport.Page.Start(m_Joken.DesignSheetNm, "1")
            objReport.Page.Repeat(1, m_Joken.PageRowCount)

            objReport.Cell("**会社コード", 0, 0).Value = gstrKaiCd
            objReport.Cell("**会社略名", 0, 0).Value = gstrKaiRyk

            ' In the header, the group code and name come from the level-1 key.
            If m_Joken.KaiPage Then
                objReport.Cell("**グループコード", 0, 0).Value = m_preKey(1)
                objReport.Cell("**グループ名", 0, 0).Value = m_keyNm(1)
            End If
            objReport.Cell("**帳票タイトル", 0, 0).Value = m_Joken.JokenNm

            objReport.Cell("**条件", 0, 0).Value = CStr(m_prtJoken.ToString)
            objReport.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            ' For Excel output the sheet name is the code and name joined by "_", for example
            ' "A01_東京".
            If m_Joken.KaiPage And PI_ForExcel Then
                objReport.Cell("**エクセル出力時改シート名", 0, 0).Value = m_preKey(1) & "_" & m_keyNm(1)
            End If
            ' Each CellDef writes its Japanese name at its own X,Y offset within the "**項目タイトル"
            ' area, with a thin black border on all four sides and a light gray background.
            For i = 0 To m_cellList.Count - 1
                objReport.Cell("**項目タイトル", CType(m_cellList(i), CellDef).Position.X, CType(m_cellList(i), CellDef).Position.Y).Value = CStr(m_cellList(i).JapaneseName)
                objReport.Cell("**項目タイトル", CType(m_cellList(i), CellDef).Position.X, CType(m_cellList(i), CellDef).Position.Y).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                objReport.Cell("**項目タイトル", CType(m_cellList(i), CellDef).Position.X, CType(m_cellList(i), CellDef).Position.Y).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                objReport.Cell("**項目タイトル", CType(m_cellList(i), CellDef).Position.X, CType(m_cellList(i), CellDef).Position.Y).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                objReport.Cell("**項目タイトル", CType(m_cellList(i), CellDef).Position.X, CType(m_cellList(i), CellDef).Position.Y).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, xlColor.Black)
                objReport.Cell("**項目タイトル", CType(m_cellList(i), CellDef).Position.X, CType(m_cellList(i), CellDef).Position.Y).Attr.BackColor = Color.LightGray
            Next

            m_xlsOutRowCount = 0

            For rowCtr = 0 To tblOut.Rows.Count - 1
                ' The first row needs no break check because the previous keys were just taken
                ' from it.
                If rowCtr = 0 Then
                    intFncRtn = PrintRowHyo_Meisai(tblOut.Rows(rowCtr), False, PI_ForExcel)
                    If intFncRtn < 0 Then
                        Exit Try
                    End If
                Else
                    ' Only levels with a configured key column are refreshed; other levels keep
                    ' their old value.
                    For j = 1 To 3
                        If m_Joken.ColNm_Key(j) <> "" Then
                            m_curKey(j) = Trim(CStr(tblOut.Rows(rowCtr).Item(m_Joken.ColNm_Key(j))))
                        End If
                    Next
                    ' With all three key columns set: a change only in key 3 writes level 3; a
                    ' change in key 2 writes levels 3 and 2; a change in key 1 writes levels 3, 2
                    ' and 1.
                    If Not (m_preKey(1) = m_curKey(1) And
                        (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) And
                        (m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3))) Then

                        If m_preKey(1) = m_curKey(1) And
                        (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) Then
                            prevKeySetLv = 3
                            curKeySetLv = 3
                        ElseIf m_preKey(1) = m_curKey(1) Then
                            prevKeySetLv = 3
                            curKeySetLv = 2
                        Else
                            prevKeySetLv = 3
                            curKeySetLv = 1
                        End If

                        ' The loop counts down, so inner subtotals are written before outer ones,
                        ' and each level is reset right after it is written.
                        For j = prevKeySetLv To curKeySetLv Step -1
                            intFncRtn = PrintRowHyo_Kei(j, strErrMsg)
                            If intFncRtn < 0 Then
                                Exit Try
                            End If
                            _subtotals(j).Initialize()
                        Next
                    End If
                    ' The flag passed to the detail row is True only when the level-1 key has
                    ' changed.
                    If m_preKey(1) <> m_curKey(1) Then
                        blnSyoKeiVis = True
                    Else
                        blnSyoKeiVis = False
                    End If
                    ' The previous keys are replaced only after the old group's subtotals have
                    ' been written.
                    intFncRtn = SetPreKey(tblOut.Rows(rowCtr), strErrMsg, prevKeySetLv, curKeySetLv)
                    If intFncRtn < 0 Then
                        Exit Try
                    End If
                    intFncRtn = PrintRowHyo_Meisai(tblOut.Rows(rowCtr), blnSyoKeiVis, PI_ForExcel)
                    If intFncRtn < 0 Then
                        Exit Try
                    End If
                End If

                ' Progress advances once per row. DoEvents lets a Cancel click register, and
                ' cancelling leaves the loop with a message while Finally still ends the report.
                m_frmSyori.CountUp(0)

                System.Windows.Forms.Application.DoEvents()    'ウインドウズの処理を振る

                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            ' Level 0 is written only here, because the break loop never goes below level 1.
            For j = 3 To 0 Step -1
                intFncRtn = PrintRowHyo_Kei(j, strErrMsg)
                If intFncRtn < 0 Then
                    Exit Try
                End If
            Next

            objReport.Page.End()
            objReport.Report.End()
            ' Only the local reference is cleared; XlsxReport1 keeps the finished document for
            ' GetDocument.
            objReport = Nothing

            PrintDataHyo = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                sf.GetMethod.ReflectedType.ToString & vbNewLine &
                sf.GetMethod.Name
        Finally
            ' The page and report are ended on every path, including errors and cancel. Exceptions
            ' from these calls, including those after the normal end above, are ignored.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            ' Errors are shown here rather than returned, so the caller only sees the -255 code.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

#Region "F11:"

    ''' <summary>
    ''' Exports the grid contents directly. It rebuilds m_prtJoken with one line per criterion and
    ''' the keys joined by "、" and followed by "順". For example, Key(1) "A", Key(2) blank and Key(3)
    ''' "C" give "A、C順".
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String
        Dim intFncRtn As Integer

        strErrMsg = ""

        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("入庫日: " & Com06.Com06_DayFmt(m_Joken.InYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.InYmdTo) & " ")
            m_prtJoken.AppendLine("出庫日: " & Com06.Com06_DayFmt(m_Joken.OutYmdFr) & "～" & Com06.Com06_DayFmt(m_Joken.OutYmdTo) & " ")
            Dim strOut = ""
            If Trim(m_Joken.Key(1)) <> "" Then
                strOut = m_Joken.Key(1)
            End If
            If Trim(m_Joken.Key(2)) <> "" Then
                strOut = strOut & "、" & m_Joken.Key(2)
            End If
            If Trim(m_Joken.Key(3)) <> "" Then
                strOut = strOut & "、" & m_Joken.Key(3)
            End If
            m_prtJoken.AppendLine(strOut & "順")

            SetExceDirectOut(Me, m_Joken.JokenNm, spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                sf.GetMethod.ReflectedType.ToString & vbNewLine &
                sf.GetMethod.Name
        Finally
            ' No progress window is created here; this only closes one that is still set in
            ' m_frmSyori.
            Try
                If Not m_frmSyori Is Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


End Class
