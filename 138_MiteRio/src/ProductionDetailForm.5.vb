' Handles the production detail list's grid double-click and its function-key output actions. A
' double-click on a row launches the production input program as a separate process, passing the
' row's key on its command line. Before launching, it checks permissions, checks that the program
' is not already displayed and records a start entry. It then polls the active program table until
' the new process has a window handle recorded. F9 exports query results to Excel through a format
' dialog, F10 prints or previews a report that PrintCommon and PrintDataHyo lay out on XlsxReport1
' with key-break subtotals, and F11 writes the grid straight to Excel. Each handler disables the
' form, collects one error message and shows it once in its Finally, where it also closes the
' shared progress form m_frmSyori.
Imports System.Text
Imports MiteRio.FK01

Partial Public Class ProductionDetailForm

    Inherits FRM_COM01_001


#Region "即時修正"
    '=============================================================================
    '　機能：即時修正処理
    '　引数：ByVal sender As System.Object
    '　　　：ByVal e As FarPoint.Win.Spread.CellClickEventArgs
    '　戻値：
    '=============================================================================
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick


        '生産入力のハンドル
        Dim ProcessId As IntPtr = IntPtr.Zero

        'エラーメッセージ
        Dim ErrMsg As String = ""

        ' Every exit from this Try, including the early Returns, passes through Finally, which
        ' re-enables the form, restores the cursor and shows ErrMsg if any step filled it.
        Try

            If spdMain.ActiveSheetIndex = 1 Then Return

            ' Double-clicks on sheet index 1 do nothing; on other sheets the user needs either
            ' edit or view-only permission for the production input program, and either one is
            ' enough.
            If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_PrdInp) Or _
                    FK01_Kengen_CanSyokai(m_nKyokaKbn_PrdInp)) Then Return

            Dim nRtn As Integer

            ' The key is taken from column 0 of the clicked row and trimmed; a blank key, such as
            ' on an empty row, ends the handler before anything is launched.
            Dim strKeyNo As String = Trim(spdMain.ActiveSheet.Cells(e.Row, 0).Text)

            If strKeyNo = "" Then Return

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The arguments are joined with single spaces in this order: company code, input user,
            ' terminal, terminal name, a literal 0, the mode word and the key.
            Dim strCommandLine As String = _
                    gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " _
                   & "0" & " " & _
                    "即時修正 " & strKeyNo

            'PGの起動状態チェック
            nRtn = FK01_FncCheckHyojiPG(C_PRDINP_PGID, ProcessId, ErrMsg)
            ' A negative result is an error whose text the check left in ErrMsg for Finally to
            ' show; 15 means the production input screen is already displayed, so the user is told
            ' to close it instead of a second copy being started.
            If nRtn < 0 Then Return

            If nRtn = 15 Then
                MessageBox.Show( _
                                     "生産入力画面は表示中です。先に生産入力画面を閉じてください", _
                                     "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            '起動PGテーブルに着手レコード作成
            Dim strSyuSet1 As String = ""
            Dim strSyuSet2 As String = ""
            ' A positive return means another terminal is running a program whose name comes back
            ' in strSyuSet2, and the message is built from it; a negative return keeps whatever
            ' text the entry call put in ErrMsg.
            nRtn = FK01_FncEntry_PGID(C_PRDINP_PGID, strSyuSet1, strSyuSet2, ErrMsg, False)
            If nRtn <> 0 Then
                If nRtn > 0 Then
                    ErrMsg = "他の端末で 『" & strSyuSet2 & "』 が起動されているため、" & vbCrLf _
                            & "この端末で 『生産入力』 を起動することはできません。"
                End If
                Return
            End If

            'PG起動
            Dim ps As Process = Process.Start(m_exePath_PrdInp, strCommandLine)

            ' Process.Start can return Nothing when no new process is started; the failure text is
            ' then put in front of any message already in ErrMsg. Otherwise only the Process
            ' object is released, and the launched program keeps running.
            If ps Is Nothing Then
                ErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & ErrMsg
                Return
            End If
            ps.Dispose()

            '問い合わせ画面の起動待ち
            Dim intSleepCount As Integer = 0
            ' Polls every 100 ms for the launched program's row. Result 0 ends the wait; 15 counts
            ' a miss, and after 51 misses, about five seconds, the loop stops without a message
            ' and the form is re-enabled.
            Do
                System.Threading.Thread.Sleep(100)
                nRtn = ReadPgHandle(C_PRDINP_PGID, ErrMsg)
                Select Case nRtn
                    Case 0
                        'PG起動済み
                        Exit Do

                    Case 15
                        '未起動
                        intSleepCount += 1
                        If intSleepCount > 50 Then
                            'タイムアウト
                            Exit Do
                        End If

                    ' ReadPgHandle has already shown its own message box for this error through
                    ' the shared ErrMsg, so the text is cleared to keep Finally from showing it a
                    ' second time.
                    Case Else
                        'その他エラー
                        ErrMsg = ""
                        Return

                End Select
            Loop

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message ends with this
            ' class and method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '=============================================================================
    '　機能：起動PGテーブルの読み込み
    '　引数：[I] PI_PgId    : PGID
    '　　　：[O] PO_ErrMsg  : エラーメッセージ
    '　戻値：0     = 起動中
    '　　　：15    = 未起動
    '　　　：15以外= エラー
    '=============================================================================
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim adpRtn As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        ' -255 is the result on every failure path; only the database branches below change it.
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed before the blank check, so an ID made only of spaces counts as
            ' missing.
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Return nRtn
            End If

            'SQL文作成
            Dim strSQL As String = ""
            ' Only rows with a non-zero HWND count, so a program that has an entry but no window
            ' handle yet reads as not started. The ID, terminal and company are embedded as
            ' literals with single quotes doubled, so only this terminal and company match.
            strSQL &= "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL &= " WHERE"
            strSQL &= "   HWND <> 0 AND "
            strSQL &= "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL &= "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL &= "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'データセット取得
            ds = New DataSet
            ' A negative adapter result is a read error, Com01Err.Inv is taken as no matching row
            ' (result 15), and any other value as a found row (result 0).
            adpRtn = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If adpRtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Return nRtn

            ElseIf adpRtn = Com01Def.Com01Err.Inv Then
                '-- データなし
                nRtn = 15
                Return nRtn

            Else
                nRtn = 0
                Return nRtn
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            Return nRtn
        Finally
            ' Any error message is shown here before returning, so callers get the text in
            ' PO_ErrMsg after it has already been displayed.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

#End Region

#Region "EXCEL,PDFファイル出力"
    ''' <summary>
    ''' These empty overrides replace the base form's handlers, so F5, F6 and F8 do no processing on
    ''' this form.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    '============================================================================
    '　機能：「EXCEL出力」ボタン押下時の処理
    '　引数：なし
    '============================================================================
    Protected Overrides Sub SubF9Syori()
        Dim ErrMsg As String = ""
        Dim nRtn As Integer
        Dim ds As DataSet = Nothing
        Dim frmSubSyokiti As FRM_FK12_001 = Nothing

        Try
            ' A negative input-check result ends the export before any dialog opens; ErrMsg is
            ' still empty, so Finally shows nothing more.
            nRtn = FncErrCheck()
            If nRtn < 0 Then Return

            Call SubSetExportCol_Edit()
            Call SubSetExportCol_Pivt()

            ' The export column lists are set before the format selection dialog opens with report
            ' ID LZ62, and the F9 button is shown as in use while the dialog is open.
            frmSubSyokiti = New FRM_FK12_001("LZ62", "生産明細表")
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.InUse)
            ' On cancel, Exit Sub still runs Finally, which resets the F9 button and closes and
            ' disposes the dialog.
            If frmSubSyokiti.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If

            ' After OK the dialog is released and set to Nothing so the cleanup in Finally skips
            ' it, and the F9 button is made usable again before the export work starts.
            frmSubSyokiti.Dispose()
            frmSubSyokiti = Nothing
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.CanUse)

            '処理状況表示
            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ出力中")
            ' The progress form created here is what CountUp and the cancel check below use.
            m_frmSyori.SetBarValue(1, 0, 0)

            'EXCEL出力 m_frmSyori で新帳票対応
            FK01_WriteOpeLog("出力", "伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            '印刷に使用する変数の設定
            SetJokenFromCtrl()

            'データ取得
            ds = New DataSet
            ' On a negative result GetExportData leaves its own text in ErrMsg; 15 and an empty
            ' first table both mean nothing to output, each with its own message.
            nRtn = ProductionDetailReport.GetExportData(ds, ErrMsg)
            If nRtn < 0 Then
                Exit Sub
            ElseIf nRtn = 15 Then
                ErrMsg = "出力するデータがありません"
                Exit Sub
            End If
            If ds.Tables(0).Rows.Count = 0 Then
                ErrMsg = "出力データは０件でした。"
                Exit Sub
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ' CancelClicked is read right after DoEvents, which lets the progress form handle a
            ' click on its cancel button.
            If m_frmSyori.CancelClicked = True Then
                '中止選択時はTrueが設定されている。ループ内でチェックしてあればここにはこない。
                ErrMsg = "処理を中止しました。"
                Exit Sub
            End If

            ' The data is written to the file named in FK12.gstrFK12_ExportFileNm, and any message
            ' from the writer lands in ErrMsg for Finally to show.
            nRtn = Export_ExcelDirect(ds, FK12.gstrFK12_ExportFileNm, ErrMsg)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Cleanup runs on every path: the F9 button is reset, and each resource is released in
            ' its own Try so a failure in one does not skip the others or the message box.
            SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.CanUse)
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
            Try
                If Not m_frmSyori Is Nothing Then
                    ' The main screen is brought back to the top before the progress form is
                    ' closed.
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            '選択書式設定フォームの解放
            Try
                If Not frmSubSyokiti Is Nothing Then
                    frmSubSyokiti.Close()
                    frmSubSyokiti.Dispose()
                    frmSubSyokiti = Nothing
                End If
            Catch ex As Exception
            End Try

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    '============================================================================
    '　機能：「印刷」ボタン押下時の処理
    '　引数：なし
    '============================================================================
    Protected Overrides Sub SubF10Syori()
        Dim ErrMsg As String = ""

        Try

            ' Only the grid's active sheet row count is checked here; the report itself is built
            ' from m_ds in PrintDataHyo.
            If spdMain.ActiveSheet.RowCount = 0 Then
                '印刷対象のデータがない場合
                ErrMsg = "印刷するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'ファイルのセットアップ
            Dim strIniData As String = ""
            Dim blnIniFlg As Boolean = False
            Dim strWanSetupPrinterNm As String = ""
            ' The printer used last time is read from the program's ini file under this form's
            ' name and checked by Com02_CheckWanPrinter, which also returns a fallback name in
            ' strWanSetupPrinterNm.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strIniData)
            Dim strPrinterNm As String = ""
            strPrinterNm = Com02_CheckWanPrinter(strIniData, strWanSetupPrinterNm, blnIniFlg)
            '画面で使用するプリンタ名

            If strPrinterNm = "" Then
                '使えるプリンタがない場合は終了
                strPrinterNm = strWanSetupPrinterNm
                ' A missing printer stops the run only when printing directly; with preview
                ' checked the run continues even when the name is still blank.
                If chkPreview.Checked = False And strPrinterNm = "" Then
                    MessageBox.Show( _
                                            "使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                            "プリンタを設定してください" _
                                            , "生産明細表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            '初期起動時のデフォルトプリンタを設定(デフォルトプリンタに設定されている)
            Call FK01_SetDefaultPrinter(strPrinterNm)
            'EXCEL出力 m_frmSyori で新帳票対応
            FK01_WriteOpeLog("印刷", cboJoken.Text & ", 伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            '===帳票印刷
            If PrintCommon(False, ErrMsg) < 0 Then Exit Sub

            'エクセル印刷分
            Dim frmPrv As New FRM_COM01_Preview("生産明細表", gstrMyTmpDirNm & "\生産明細表", strPrinterNm)
            ' The preview form shows or prints the document that PrintCommon built on XlsxReport1,
            ' and it is disposed whether that succeeds or throws.
            Try
                frmPrv.SetDocument(XlsxReport1.GetDocument("生産明細表"))

                If chkPreview.Checked = True Then
                    frmPrv.ShowDialog(Me)
                Else
                    '印刷
                    frmPrv.PrintDirect()
                End If
            Finally
                frmPrv.Dispose()
                frmPrv = Nothing
            End Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            'デフォルトプリンタを設定
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            ' The default printer has just been restored to gstrDefaultPrinterNm on every path,
            ' including the no-data exit. m_frmSyori is still open here only when PrintCommon
            ' stopped before closing it.
            Try
                If Not m_frmSyori Is Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '============================================================================
    '　機能：「エクセル」ボタン押下時の処理
    '　引数：なし
    '============================================================================
    Protected Overrides Sub SubF11Syori()

        Dim ErrMsg As String = ""

        Try
            ' As in F10, only the grid's row count is checked; SetExceDirectOut writes the
            ' workbook from spdMain itself.
            If spdMain.ActiveSheet.RowCount = 0 Then
                ErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", cboJoken.Text & ", 伝票日付: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            ' Setting Length to 0 clears the shared condition text before it is rebuilt.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine("伝票日付: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")

            ' Non-blank sort keys 1 to 3 are joined with 、 and followed by 順. For example, keys A
            ' and B with key 3 blank give the line A、B順 under the date-range line.
            Dim strPrintJoukenOrder As String = ""
            If Trim(m_Joken.Key(1)) <> "" Then
                strPrintJoukenOrder = m_Joken.Key(1)
            End If
            If Trim(m_Joken.Key(2)) <> "" Then
                strPrintJoukenOrder = strPrintJoukenOrder & "、" & m_Joken.Key(2)
            End If
            If Trim(m_Joken.Key(3)) <> "" Then
                strPrintJoukenOrder = strPrintJoukenOrder & "、" & m_Joken.Key(3)
            End If

            m_prtJoken.AppendLine(strPrintJoukenOrder & "順")
            Call SetExceDirectOut(Me, m_Joken.JokenNm, spdMain, m_prtJoken, ErrMsg)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If Not m_frmSyori Is Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' When the template is missing, the method returns -255 with the message in PO_ErrMsg
            ' without showing it, and the caller displays it.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                                      "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            m_prtJoken.Length = 0
            m_prtJoken.Length = 0
            ' Unlike F11, the condition text is a single line: the date range, then each non-blank
            ' key followed by 順 and a space, for example A順 B順 after the dates.
            m_prtJoken.Append("伝票日付: " & Com06_DayFmt(m_Joken.DenYmdFr) & "～" & Com06_DayFmt(m_Joken.DenYmdTo) & " ")
            If Trim(m_Joken.Key(1)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(1) & "順 ")
            End If
            If Trim(m_Joken.Key(2)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(2) & "順 ")
            End If
            If Trim(m_Joken.Key(3)) <> "" Then
                m_prtJoken.Append(m_Joken.Key(3) & "順 ")
            End If

            '処理状況表示
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            m_frmSyori.SetBarValue(1, 0, 0)

            ' SyukeiGokei selects the totals layout in PrintDataGokei; otherwise PrintDataHyo
            ' writes detail rows with subtotals. Either one failing with a negative result leaves
            ' nRtn at -255.
            If m_Joken.SyukeiGokei Then
                If PrintDataGokei() < 0 Then
                    Exit Try
                End If

            Else
                If PrintDataHyo(PI_ForExcel) < 0 Then
                    Exit Try
                End If
            End If


            ' The progress form is closed here only on success; after a failure it stays in
            ' m_frmSyori for the caller's Finally to close.
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            nRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return nRtn
    End Function

#Region "<<印刷共通処理>>"
    '============================================================================
    '　機能：帳票出力処理(帳票)
    '　引数：[I] PI_ForExcel  : 印刷用かExcel用か
    '　戻値：共通関数一覧参照
    '============================================================================
    Private Function PrintDataHyo(ByVal PI_ForExcel As Boolean) As Integer

        Dim ErrMsg As String = ""
        Dim dt As DataTable
        Dim r As DataRow
        Dim bolBreakAns As Boolean

        ' These starting levels are handed to SetPreKey for the first row and are recomputed at
        ' each key change below.
        Dim intBreakLevel As Integer = 3 '改ページレベル
        Dim intGKBreakLevel As Integer = 1 '改ページレベル
        Dim nRtn As Integer = -255

        Try
            '-- 作成用領域の初期化
            m_grpKei(0).Initialize()
            m_grpKei(1).Initialize()
            m_grpKei(2).Initialize()
            m_grpKei(3).Initialize()

            dt = m_ds.Tables(0)
            '-- 前回のキーセット
            r = dt.Rows(0)
            If SetPreKey(r, ErrMsg, intBreakLevel, intGKBreakLevel) < 0 Then
                Exit Try
            End If

            With XlsxReport1

                'データ件数セット数
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The report starts in Speed mode from the template file set just above;
                ' Page.Start opens the design sheet named in m_Joken, and Page.Repeat takes the
                ' page row count from m_Joken.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "生産明細表")
                .Report.File()

                .Page.Start(m_Joken.DesignSheetNm, "1")
                .Page.Repeat(1, m_Joken.PageRowCount)

                'ヘッダー設定
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                If m_Joken.KaiPage Then
                    .Cell("**グループコード", 0, 0).Value = m_preKey(1)
                    .Cell("**グループ名", 0, 0).Value = m_keyNm(1)
                End If
                .Cell("**帳票タイトル", 0, 0).Value = m_Joken.JokenNm

                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString()
                ' The invariant format info keeps the creation date as yyyy/MM/dd whatever the
                ' machine's culture settings are.
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                '改シート出力時シート名プレみたいなもの
                If m_Joken.KaiPage And PI_ForExcel Then
                    ' For Excel output with KaiPage, the sheet-name marker gets the first key and
                    ' its name joined by an underscore, so key 01 with name X gives 01_X.
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = m_preKey(1) & "_" & m_keyNm(1)
                End If
                Dim i As Integer
                ' Each column title goes to the title marker at that column's offset in
                ' m_cellList, with thin black borders on all four sides and a light gray
                ' background.
                For i = 0 To m_cellList.Count - 1
                    .Cell("**項目タイトル", m_cellList(i).Location.X, m_cellList(i).Location.Y).Value = m_cellList(i).JpnNm
                    .Cell("**項目タイトル", m_cellList(i).Location.X, m_cellList(i).Location.Y).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).Location.X, m_cellList(i).Location.Y).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).Location.X, m_cellList(i).Location.Y).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).Location.X, m_cellList(i).Location.Y).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(i).Location.X, m_cellList(i).Location.Y).Attr.BackColor = Drawing.Color.LightGray
                Next

                m_xlsOutRowCount = 0

                Dim ridx As Integer
                For ridx = 0 To dt.Rows.Count - 1

                    ' The first row has no earlier row to compare with, so it is only written as
                    ' detail, with no subtotal and no break.
                    If ridx = 0 Then
                        '-- 1行目の時は明細保存だけしておく
                        r = dt.Rows(ridx)
                        If PrintRowHyo_Meisai(r, False, PI_ForExcel) < 0 Then
                            Exit Try
                        End If

                    Else
                        'まず比較用キー作成
                        For i = 1 To 3
                            ' Only configured key columns refresh m_curKey; a level with no key
                            ' column keeps its earlier value.
                            If m_Joken.ColNm_Key(i) <> "" Then
                                m_curKey(i) = Trim(dt.Rows(ridx)(m_Joken.ColNm_Key(i)))
                            End If
                        Next

                        '改ページチェック
                        '既存の合計チェック
                        If Not ((m_preKey(1) = m_curKey(1)) And _
                            (m_Joken.ColNm_Key(2) <> "") And (m_preKey(2) = m_curKey(2)) And _
                            (m_Joken.ColNm_Key(3) <> "") And (m_preKey(3) = m_curKey(3))) Then
                            '改ページレベルを設定
                            If (m_preKey(1) = m_curKey(1)) And _
                                (m_Joken.ColNm_Key(2) <> "") And (m_preKey(2) = m_curKey(2)) Then
                                ' A subtotal is due unless all three keys match and key columns 2
                                ' and 3 are both configured; when either column is blank the outer
                                ' test holds on every row. The deepest level printed is always 3,
                                ' and how far up it goes depends on the leading keys: keys 1 and 2
                                ' equal stops at 3, only key 1 equal stops at 2, otherwise 1.
                                intBreakLevel = 3
                                intGKBreakLevel = 3
                            ElseIf m_preKey(1) = m_curKey(1) Then
                                intBreakLevel = 3
                                intGKBreakLevel = 2
                            Else
                                intBreakLevel = 3
                                intGKBreakLevel = 1
                            End If

                            ' Subtotals print from the deepest level upward, and each is cleared
                            ' after printing. For example, previous keys A, X, p and current keys
                            ' A, Y, q print levels 3 then 2, while level 1 keeps accumulating for
                            ' A.
                            For i = intBreakLevel To intGKBreakLevel Step -1
                                If PrintRowHyo_Kei(i, ErrMsg) < 0 Then
                                    Exit Try
                                End If
                                '-- 合計クリア
                                m_grpKei(i).Initialize()
                            Next
                        End If

                        ' bolBreakAns is true only when the first key changes, and it is handed to
                        ' PrintRowHyo_Meisai with the new row.
                        If m_preKey(1) <> m_curKey(1) Then
                            'グループ改ページ有り
                            bolBreakAns = True
                        Else
                            'グループ改ページ無し
                            bolBreakAns = False
                        End If

                        '-- キーブレイク用キーのセット
                        r = dt.Rows(ridx)
                        ' The previous keys are replaced only after the subtotals above are
                        ' printed, so those subtotal rows are written while m_preKey still holds
                        ' the finished group.
                        If SetPreKey(r, ErrMsg, intBreakLevel, intGKBreakLevel) < 0 Then
                            Exit Try
                        End If

                        '-- 明細情報編集
                        r = dt.Rows(ridx)

                        'データセット
                        If PrintRowHyo_Meisai(r, bolBreakAns, PI_ForExcel) < 0 Then
                            Exit Try
                        End If
                    End If

                    ' The cancel check runs after every source row, so a cancel stops the report
                    ' partway through with the message below.
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        '中止選択時はTrueが設定されている。ループ内でチェックしてあればここにはこない。
                        ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                ' After the last row, levels 3 down to 0 are printed for the final group. Level 0
                ' is printed only here, because the break loop never goes below level 1 and so
                ' never clears it.
                For ridx = 3 To 0 Step -1
                    If PrintRowHyo_Kei(ridx, ErrMsg) < 0 Then
                        Exit Try
                    End If
                Next

                .Page.End()
                .Report.End()
            End With

            nRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            Try
                ' Ending the page and report again in Finally closes a report left open by an
                ' early exit; exceptions from this second call are ignored.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            ' This method shows its own error message, so PrintCommon gets only the -255 result,
            ' and its PO_ErrMsg stays empty for this failure.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return nRtn
    End Function

#End Region

#End Region

End Class
