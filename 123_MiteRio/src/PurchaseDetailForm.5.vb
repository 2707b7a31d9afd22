' Handles the purchase detail screen: re-striping the grid after a sort, opening an entry program
' for a double-clicked row, and the F9 export, F10 print and F11 Excel actions. A double-click
' checks permissions, registers the target program, starts it with a command line, then polls
' C14_ACTIVE_PG through ReadPgHandle until that program has a window handle. F10 builds the report
' through PrintCommon, and F9 and F11 send data to Excel. The handlers share m_Joken (search
' conditions), m_prtJoken (heading text) and m_frmSyori (progress form). m_frmSyori is opened by
' F9 or PrintCommon and closed in each handler's Finally if still open, and each handler gathers
' its error text and shows it once there.
Imports FarPoint.Win.Spread

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Re-applies alternating row colours after an auto-sort. Each row with text in column 0 starts
    ''' a block of m_Joken.LineCount rows, coloured from column 1 to the last column. The colour
    ''' depends on the row above: white if that row's column 0 is empty or its column 1 is already
    ''' light blue, otherwise light blue. Example with LineCount 1 and rows 0 to 3 all keyed: row 0
    ''' white, row 1 blue (above is white), row 2 white, row 3 blue.
    ''' </summary>
    Private Sub spdMain_AutoSortedColumn(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.AutoSortedColumnEventArgs) Handles spdMain.AutoSortedColumn
        Dim l As Integer

        For l = 0 To _reportSheet.RowCount - 1
            If _reportSheet.Cells(l, 0).Text = "" Then Continue For
            ' Row 0 has no row above to compare with, so it is always white.
            If l = 0 Then
                _reportSheet.Cells(l, 1, l + MDL_LS03_Main.m_Joken.LineCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.White
                Continue For
            End If

            If _reportSheet.Cells(l - 1, 0).Text = "" Then
                _reportSheet.Cells(l, 1, l + MDL_LS03_Main.m_Joken.LineCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.White
            ElseIf _reportSheet.Cells(l - 1, 1).BackColor = FK01.gcolorLightBlue Then
                _reportSheet.Cells(l, 1, l + MDL_LS03_Main.m_Joken.LineCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.White
            Else
                _reportSheet.Cells(l, 1, l + MDL_LS03_Main.m_Joken.LineCount - 1, _reportSheet.ColumnCount - 1).BackColor = FK01.gcolorLightBlue
            End If
        Next

    End Sub

    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim strPkey() As String
        Dim strKey As String

        Dim lngHwnd As IntPtr
        Dim strMsg As String = ""

        Dim stat As Integer

        Dim strCmdLine As String
        Dim strKidoPGID As String
        Dim strKidoPGNm As String
        Dim strErrPG As String
        Dim strEntryPG As String
        Dim strKidoPG As String

        Dim enmType As FKDef.genmSirDenTypeFl

        Try
            ' Double-click does nothing on sheets 1 and 2.
            If spdMain.ActiveSheetIndex = 1 Or spdMain.ActiveSheetIndex = 2 Then Exit Sub

            ' Column 0 holds a comma-separated key. Example: "12345,2" gives strKey "12345", and
            ' CInt("2") becomes the type compared with ImportCost. A blank cell exits here, and
            ' text with no comma fails at strPkey(1) and is reported through the Catch.
            strKey = Trim(spdMain.ActiveSheet.Cells(e.Row, 0).Text)
            If strKey = "" Then Exit Sub
            strPkey = Split(strKey, ",")
            strKey = strPkey(0)

            enmType = CInt(strPkey(1))
            If enmType = FKDef.genmSirDenTypeFl.ImportCost Then
                ' The user must be able to either edit or view the target program. The row is
                ' ignored only when both checks return False.
                If FK01_Kengen_CanEdit(_importCostEntryPermission) = False And FK01_Kengen_CanSyokai(_importCostEntryPermission) = False Then Exit Sub
                strKidoPGID = C_KEIINP_PGID
                strKidoPGNm = "輸出入経費入力"
                strKidoPG = m_exePath_KeiInp
            Else
                If FK01_Kengen_CanEdit(_purchaseEntryPermission) = False And FK01_Kengen_CanSyokai(_purchaseEntryPermission) = False Then Exit Sub
                strKidoPGID = C_SIRINP_PGID
                strKidoPGNm = "仕入入力"
                strKidoPG = m_exePath_SirInp
            End If

            ' Disabling the form from here on is undone in Finally, so every Exit Sub below still
            ' re-enables it and restores the cursor.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Arguments are passed space-separated: company code, input person, terminal, terminal
            ' name, "0", the mode word, then the row key. A value containing a space would shift
            ' the later arguments.
            strCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & "0 " & "即時修正 "
            strCmdLine = strCmdLine & strKey

            ' 起動プログラムの状況を確認する
            stat = FK01_FncCheckHyojiPG(strKidoPGID, lngHwnd, strMsg)
            ' A negative status exits without a new message. Any text FK01_FncCheckHyojiPG put in
            ' strMsg is shown by Finally.
            If stat < 0 Then Exit Sub

            ' Status 15 means the target program is already on screen, so the user must close it
            ' before it can be started for another row.
            If stat = 15 Then
                MessageBox.Show(strKidoPGNm & "は表示中です。先に閉じてください", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' 起動プログラム登録
            strEntryPG = ""
            strErrPG = ""
            ' A positive status means the program is blocked by one already running on another
            ' terminal named in strErrPG. In that case the message is replaced with that terminal
            ' explanation; a negative status keeps whatever strMsg the call returned.
            stat = FK01_FncEntry_PGID(strKidoPGID, strEntryPG, strErrPG, strMsg, False)
            If stat <> 0 Then
                If stat > 0 Then
                    strMsg = "他の端末で 『" & strErrPG & "』 が起動されているため、" & vbNewLine & _
                              "この端末で 『" & strKidoPGNm & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' Process.Start returns Nothing when no new process is started, and that case is
            ' reported as a launch failure.
            If Process.Start(strKidoPG, strCmdLine) Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbNewLine & strMsg
                Exit Sub
            End If

            ' Polls every 100 ms until the started program records its window handle. Status 15 is
            ' counted, and the loop gives up quietly after the 51st such result, about five
            ' seconds plus query time. Any other non-zero status exits. ReadPgHandle has already
            ' shown its own message by then and left strMsg empty, so Finally shows nothing more.
            Dim cnt As Integer = 0
            Do While 1
                System.Threading.Thread.Sleep(100)
                stat = ReadPgHandle(strKidoPGID, strMsg)
                Select Case stat
                    Case 0
                        Exit Do
                    Case 15
                        cnt = cnt + 1
                        If cnt > 50 Then
                            Exit Do
                        End If
                    Case Else
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim TargetStack As StackFrame = objStackTrace.GetFrame(0)
            Dim TargetMethod As System.Reflection.MethodBase = TargetStack.GetMethod

            strMsg = ex.Message & vbCrLf & vbCrLf & _
                    TargetMethod.ReflectedType.ToString & vbCrLf & _
                    TargetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when C14_ACTIVE_PG has a non-zero HWND for this program ID, terminal and company,
    ''' 15 when the adapter reports Com01Err.Inv, and -255 on any error. It shows its own error
    ''' message and then clears PO_ErrMsg, so callers never receive error text from it.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim stat As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes are doubled in each value so that they stay inside the SQL string
            ' literals.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet()
            stat = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            ' Negative adapter results are read failures. Com01Err.Inv is treated separately as
            ' "not yet registered" so the caller keeps polling.
            If stat < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            If stat = Com01Def.Com01Err.Inv Then
                ReadPgHandle = 15
                Exit Try
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim TargetStack As StackFrame = objStackTrace.GetFrame(0)
            Dim TargetMethod As System.Reflection.MethodBase = TargetStack.GetMethod

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    TargetMethod.ReflectedType.ToString & vbCrLf & _
                    TargetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try
    End Function

    ''' <summary>
    ''' F5, F6 and F8 are overridden with empty bodies, so the base form's processing for these keys
    ''' does not run here.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub
    ''' <summary>
    ''' F9 export: validates the input, prepares export columns, and asks for confirmation in
    ''' FRM_FK12_001. It then fills m_Joken from the screen, reads data with GetExportData and
    ''' writes it straight to Excel with a two-step progress form.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        Dim strErrMsg As String = ""

        Dim stat As Integer

        Dim ds As DataSet = Nothing
        Dim frm As FRM_FK12_001 = Nothing

        Try
            stat = FncErrCheck()
            ' A negative result from FncErrCheck exits without a message from this method.
            If stat < 0 Then Exit Sub

            SubSetExportCol_Edit()
            SubSetExportCol_Pivt()

            frm = New FRM_FK12_001("LS03", "仕入明細表")

            ' The F9 button is marked in use while the dialog is open. It is set back to usable
            ' both after the dialog and in Finally, so a cancelled dialog also restores it.
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)

            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            ' On OK the dialog is released here. On cancel, Exit Sub leaves the Finally block to
            ' close and dispose it.
            frm.Dispose()
            frm = Nothing

            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)

            ' 進捗状況フォーム表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' 帳票データ作成
            With m_Joken
                ' SelectedItem must not be Nothing for each key combo, or the exception is
                ' reported through the Catch.
                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text
                .DenYmdFr = Trim(txtDenYmdFr.Text)
                .DenYmdTo = Trim(txtDenYmdTo.Text)
                .SirskCd = txtSirskCd.Text
                .HinCdFr = txtHinCdFr.Text
                .HinCdTo = txtHinCdTo.Text
            End With
            FK01_WriteOpeLog("出力", "仕入日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text & ", 仕入先コード: " & txtSirskCd.Text)
            ds = New DataSet()
            stat = GetExportData(ds, strErrMsg)
            If stat < 0 Then Exit Sub
            ' Status 15 from GetExportData means no matching data. A successful call can still
            ' return an empty first table, which is checked next.
            If stat = 15 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            If ds.Tables(0).Rows.Count = 0 Then
                strErrMsg = "出力データは０件でした。"
                Exit Sub
            End If

            m_frmSyori.CountUp(0)

            ' DoEvents lets a click on the progress form's cancel button be processed before
            ' CancelClicked is read.
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Sub
            End If


            ' The status is not checked here; any failure text in strErrMsg is shown by Finally.
            stat = Export_ExcelDirect(ds, gstrFK12_ExportFileNm, strErrMsg)

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim TargetStack As StackFrame = objStackTrace.GetFrame(0)
            Dim TargetMethod As System.Reflection.MethodBase = TargetStack.GetMethod

            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    TargetMethod.ReflectedType.ToString & vbCrLf & _
                    TargetMethod.Name
        Finally
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Try
                If Not frm Is Nothing Then
                    frm.Close()
                    frm.Dispose()
                    frm = Nothing
                End If
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F10 print: picks a printer and sets it as the system default for the duration, builds the
    ''' report with PrintCommon, then previews or prints it directly depending on chkPreview.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""

        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "印刷するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", cboJoken.Text & ", 仕入日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            Dim strDefaultPrinterName As String = ""
            Dim blnIchiran As Boolean = False
            Dim strItiranPrinterNm As String = ""

            ' Reads the last printer used by this form from its ini file, under the key
            ' ZenkaiPrinterName.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strDefaultPrinterName)

            Dim strWanPrinterNm As String = ""
            strWanPrinterNm = Com02_CheckWanPrinter(strDefaultPrinterName, strItiranPrinterNm, blnIchiran)
            ' When no printer name comes back, the one returned in strItiranPrinterNm is used.
            ' Printing without preview stops only when that is empty too, and preview may still
            ' open with an empty printer name.
            If strWanPrinterNm = "" Then
                strWanPrinterNm = strItiranPrinterNm
                If chkPreview.Checked = False And strWanPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "仕入明細表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            FK01_SetDefaultPrinter(strWanPrinterNm)

            ' If PrintCommon fails it can leave m_frmSyori open, and the Finally block below
            ' closes it.
            If PrintCommon(False, strErrMsg) < 0 Then Exit Sub

            ' プレビュー
            Dim frmPreview As New FRM_COM01_Preview("仕入明細表", _
                                                   gstrMyTmpDirNm & "\仕入明細表", _
                                                   strWanPrinterNm)
            Try
                frmPreview.SetDocument(XlsxReport1.GetDocument("仕入明細表"))
                If chkPreview.Checked = True Then
                    frmPreview.ShowDialog(Me)
                Else
                    frmPreview.PrintDirect()
                End If
            Finally
                frmPreview.Dispose()
                frmPreview = Nothing
            End Try

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim TargetStack As StackFrame = objStackTrace.GetFrame(0)
            Dim TargetMethod As System.Reflection.MethodBase = TargetStack.GetMethod

            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    TargetMethod.ReflectedType.ToString & vbCrLf & _
                    TargetMethod.Name
        Finally
            ' Restores the original default printer on every path, including early exits and
            ' exceptions.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' F11 Excel output: sends the grid itself through SetExceDirectOut, with a two-line heading of
    ''' the date range and the sort order.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""

        Try

            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", cboJoken.Text & ", 仕入日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            ' m_prtJoken is shared with PrintCommon, so it is cleared before this heading is
            ' written.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("仕入日: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
            Dim srtKey As String = ""
            ' Non-blank keys are joined with "、" and followed by "順". Example: Key(1)="A",
            ' Key(2)="B", Key(3)="C" gives "A、B、C順".
            If Trim(m_Joken.Key(1)) <> "" Then
                srtKey = m_Joken.Key(1)
            End If
            If Trim(m_Joken.Key(2)) <> "" Then
                srtKey = srtKey & "、" & m_Joken.Key(2)
            End If
            If Trim(m_Joken.Key(3)) <> "" Then
                srtKey = srtKey & "、" & m_Joken.Key(3)
            End If
            m_prtJoken.AppendLine(srtKey & "順")

            SetExceDirectOut(Me, m_Joken.JokenNm, spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim TargetStack As StackFrame = objStackTrace.GetFrame(0)
            Dim TargetMethod As System.Reflection.MethodBase = TargetStack.GetMethod

            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    TargetMethod.ReflectedType.ToString & vbCrLf & _
                    TargetMethod.Name
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the report for printing. It checks that the Excel template exists, writes a one-line
    ''' heading into m_prtJoken, opens a one-step progress form, and runs PrintDataGokei or
    ''' PrintDataHyo depending on m_Joken.SyukeiGokei. Returns 0 on success and -255 otherwise, with
    ''' the reason in PO_ErrMsg.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean,
                                   ByRef PO_ErrMsg As String) As Integer
        Dim i As Integer

        PrintCommon = -255
        Try
            PO_ErrMsg = ""

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                             "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            With m_Joken

                m_prtJoken.Length = 0
                ' The heading holds the date range, then "X順 " for each non-blank sort key, then
                ' tax-included or tax-excluded depending on m_Joken.ZeiKomi.
                m_prtJoken.Append("仕入日: " & Com06_DayFmt(.DenYmdFr) & "～" & Com06_DayFmt(.DenYmdTo) & " ")
                If Trim(m_Joken.Key(1)) <> "" Then
                    m_prtJoken.Append(m_Joken.Key(1) & "順 ")
                End If
                If Trim(m_Joken.Key(2)) <> "" Then
                    m_prtJoken.Append(m_Joken.Key(2) & "順 ")
                End If
                If Trim(m_Joken.Key(3)) <> "" Then
                    m_prtJoken.Append(m_Joken.Key(3) & "順 ")
                End If
                If m_Joken.ZeiKomi = True Then
                    m_prtJoken.Append(" 税込 ")
                Else
                    m_prtJoken.Append(" 税抜 ")
                End If

                ' 進捗状況フォーム表示
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
                m_frmSyori.SetBarValue(1, 0, 0)

                ' 帳票データ作成
                Select Case m_Joken.SyukeiGokei
                    ' Both total modes, gokei and gokei_zei, use the same routine. Every other
                    ' mode uses the table layout, which receives PI_ForExcel.
                    Case CellDefinitions.SummaryMode.gokei
                        i = PrintDataGokei()
                    Case CellDefinitions.SummaryMode.gokei_zei
                        i = PrintDataGokei()
                    Case Else
                        i = PrintDataHyo(PI_ForExcel)
                End Select

                ' On failure this leaves with m_frmSyori still open and the result at -255, so the
                ' caller has to close the progress form.
                If i < 0 Then Exit Try

            End With

            ' The form is brought back to the front before the progress form closes. This only
            ' happens on the success path.
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            PrintCommon = 0
        Catch ex As Exception
            Dim objStackTrace As New StackTrace
            Dim TargetStack As StackFrame = objStackTrace.GetFrame(0)
            Dim TargetMethod As System.Reflection.MethodBase = TargetStack.GetMethod

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                    TargetMethod.ReflectedType.ToString & vbCrLf & _
                    TargetMethod.Name
        End Try
    End Function

End Class
