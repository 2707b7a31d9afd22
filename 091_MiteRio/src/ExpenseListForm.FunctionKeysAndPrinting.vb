' Handles the function keys of an expense list form that prints or exports the rows held in
' SalesSpread and Me._dataSet. F10 checks for data, the template and a printer, and switches the
' default printer. It then calls PrintCommon, which builds the condition text in m_prtJoken, picks
' the template sheet by sort kind and opens the progress form m_frmSyori. PrintData then writes
' each row into XlsxReport1, paging through MakeNewPage and boxing rows with PrintKeisen. The
' finished document goes to a preview dialog or straight to the printer, and the default printer
' is restored afterwards, while F11 builds a multi-line condition text and hands the grid to
' SetExceDirectOut. The m_Design_* fields and m_xlsOutRowCount are shared state that PrintCommon
' must set before PrintData and PrintKeisen read them.
Partial Public Class ExpenseListForm
    Inherits FRM_COM01_001

    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Named column positions; ListEnd (19) follows G_TankaFl (18), and positions 1 to 4 have no
    ''' named member.
    ''' </summary>
    Private Enum enmCol
        DataNo = 0
        HinCd = 5
        HinNm = 6
        Kikaku = 7
        LotNo = 8
        GenZeioffMoto = 9
        Syokeihi = 10
        Sonota = 11
        GenZeioff = 12
        Zeioff = 13
        ArariKin = 14
        Sur = 15
        Jur = 16
        Gentanka = 17
        G_TankaFl = 18
        ListEnd = 19
    End Enum

    '帳票出力用メンバー変数 

    ''2021.10 ADD Sta
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        ' Looks up whether C14_ACTIVE_PG holds a nonzero HWND for this program ID, terminal and
        ' company. Returns -255 for an empty ID, a failed query or an exception, 15 when
        ' ExecuteAdapter reports Com01Err.Inv, and 0 for any other non-negative result; the HWND
        ' values in ds are never read.
        Dim ds As DataSet = Nothing
        Dim _ret As Integer = -255
        Dim strSQL As String
        Dim rtn As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            ' Trimming first means an ID made only of spaces is caught by the empty check below.
            PI_PgId = Trim(PI_PgId)

            ''' 起動PGテーブルの読み込み
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo EXIT_PROC
            End If

            strSQL = ""
            strSQL += "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL += " WHERE"
            strSQL += "   HWND <> 0 AND "
            ' Each single quote is doubled so a value containing an apostrophe stays inside its
            ' SQL string literal.
            strSQL += "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL += "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL += "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
            ds = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If rtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                GoTo EXIT_PROC
            Else
                If rtn = Com01Def.Com01Err.Inv Then
                    _ret = 15
                    GoTo EXIT_PROC
                Else
                    _ret = 0
                    GoTo EXIT_PROC

                End If
            End If


EXIT_PROC:
            ' Returning here still runs Finally, so any message is shown before the caller gets
            ' the code.
            Return _ret

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally
            ' The message is shown here and then cleared, so the caller always receives an empty
            ' PO_ErrMsg and must judge the outcome by the return value alone.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                PO_ErrMsg = ""
            End If
        End Try
        Return _ret
    End Function
    ''2021.10 ADD End
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F5 to F9 are overridden with empty bodies, so pressing these keys does nothing on this form.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>F10印刷処理</summary>
    Protected Overrides Sub SubF10Syori()
        ' prtPnm receives the printer chosen by CheckZenkaiPritner and is used both as the
        ' temporary default printer and by the preview form.
        Dim strErrMsg As String = ""
        Dim prtPnm As String = ""

        Try
            ''データチェック
            If SalesSpread.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                ' Exit Try still runs Finally, which re-enables the form, restores the printer and
                ' shows strErrMsg.
                Exit Try
            End If
            '操作不可にする処理
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Call FK01.FK01_WriteOpeLog("印刷",
                                       "売上日: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) &
                                       ", 得意先コード: " & m_Joken.TokskCd &
                                       ", 商品コード: " & m_Joken.HinCdFr & " ～ " & m_Joken.HinCdTo &
                                       ", 配賦: " & If(m_Joken.chkHaifu_Sumi, "配賦済", "") & If(m_Joken.chkHaifu_Sumi, "　未配布", ""))

            '' デザインファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' A negative result leaves strErrMsg empty unless an exception occurred, because
            ' CheckZenkaiPritner shows its own message for the no-printer case.
            If CheckZenkaiPritner(prtPnm, strErrMsg) < 0 Then
                Exit Try
            End If
            ' The default printer is switched to the chosen one for this print; Finally sets it
            ' back to FK01.gstrDefaultPrinterNm on every path, including early exits and
            ' exceptions.
            Call FK01_SetDefaultPrinter(prtPnm)
            ''主処理呼び出し
            If PrintCommon(False, strErrMsg) < 0 Then
                Exit Try
            End If

            ''帳票プレビュー呼出し
            Dim fPrev As FRM_COM01_Preview
            ' PrintCommon(False) has already filled XlsxReport1; the preview form receives that
            ' document, a path under gstrMyTmpDirNm and the printer name.
            fPrev = New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\" & "輸出経費リスト", prtPnm)
            fPrev.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            ' With preview checked the modal dialog is shown; otherwise the document is sent
            ' straight to prtPnm without showing anything.
            If chkPreview.Checked = True Then
                fPrev.ShowDialog(Me)
            Else
                fPrev.PrintDirect()
            End If
            fPrev.Dispose()
            fPrev = Nothing

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally
            '2021.09 追加 s
            FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            '2021.09 追加 e
            Try
                ' Brings the form back to the front and closes the progress form; when PrintCommon
                ' already closed it, m_frmSyori is Nothing and the empty Catch absorbs the
                ' exception so re-enabling the form below still runs.
                Dim retHWND As IntPtr
                Dim retErrMsg As String = ""
                retHWND = Me.Handle
                FK01_FncToTopGamen(retHWND, retErrMsg)
                '進捗バー用フォーム終了
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch ex As Exception

            End Try
            ''操作可能にする処理
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>F11エクセル処理</summary>
    Protected Overrides Sub SubF11Syori()
        ' Logs the export, rebuilds m_prtJoken with one condition per line, and leaves the export
        ' itself and its error text to SetExceDirectOut.
        Dim strErrMsg As String = ""
        Try
            ''データチェック
            If SalesSpread.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If
            '操作不可にする処理
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Call FK01.FK01_WriteOpeLog("エクセル",
                                       "売上日: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) &
                                       ", 得意先コード: " & m_Joken.TokskCd &
                                       ", 商品コード: " & m_Joken.HinCdFr & " ～ " & m_Joken.HinCdTo &
                                       ", 配賦: " & If(m_Joken.chkHaifu_Sumi, "配賦済", "") & If(m_Joken.chkHaifu_Sumi, "　未配布", ""))

            '帳票用条件文字列設定処理
            m_prtJoken.Length = 0
            ' AppendLine puts each condition on its own line, unlike PrintCommon, which joins them
            ' with spaces into one line.
            m_prtJoken.AppendLine(PrintTypeCombo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("売上日: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.AppendLine("得意先ｺｰﾄﾞ: " & m_Joken.TokskCd & " ")
            m_prtJoken.AppendLine("商品ｺｰﾄﾞ: " & m_Joken.HinCdFr & "～" & m_Joken.HinCdTo & " ")

            ' Both boxes checked lists both states, a single box lists only that state, and
            ' neither checked adds no line at all.
            If chkHaifu_Sumi.Checked = True AndAlso chkHaifu_Mi.Checked = True Then
                m_prtJoken.AppendLine("配賦: 配賦済、未配賦")
            ElseIf chkHaifu_Sumi.Checked = True Then
                m_prtJoken.AppendLine("配賦: 配賦済のみ")
            ElseIf chkHaifu_Mi.Checked = True Then
                m_prtJoken.AppendLine("配賦: 未配賦のみ")
            End If

            ''Sub共通処理呼び出し
            SetExceDirectOut(Me, C_XLS_SHEET_NM, SalesSpread, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally
            Try
                ' Same cleanup as F10: any exception from bringing the form forward or closing
                ' m_frmSyori is discarded so the form is always re-enabled.
                Dim rethWnd As IntPtr
                Dim strErr As String = ""
                rethWnd = Me.Handle
                FK01_FncToTopGamen(rethWnd, strErr)
                '進捗バー用フォーム終了
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch ex As Exception

            End Try
            '操作可能にする処理
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>プリンタがセットされているかどうか</summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 with the printer name in PO_PrinterNm, or -255 when direct printing has no
        ' usable printer or an exception occurs; only the exception path writes PO_ErrMsg.
        Dim Ret As Integer = -255
        Try
            PO_PrinterNm = ""
            Dim strWork As String = ""
            Dim strSaveNm As String = ""
            Dim bolSaveEx As Boolean = False
            Dim strPrinter As String = ""

            ''WANプリンタのチェックは単に有無をチェック
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm, strSaveNm)
            ' The saved name is read from the program's ini file in the section named after this
            ' form; Com02_CheckWanPrinter returns a usable name or an empty string, and the name
            ' it leaves in strWork serves as the fallback.
            strPrinter = Com02_CheckWanPrinter(strSaveNm, strWork, bolSaveEx)
            If strPrinter = "" Then
                strPrinter = strWork
                ' With preview on, an empty printer name is accepted: a rejected saved name with
                ' no fallback still returns 0 with an empty PO_PrinterNm.
                If chkPreview.Checked = False And strPrinter = "" Then  ''直接印刷の場合
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If
            PO_PrinterNm = strPrinter
            Ret = 0

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally
        End Try
        Return Ret
    End Function

    ''' <summary>プレビュー、直接印刷、Excelすべてで行う共通処理</summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Sets up the shared report state that PrintData, MakeNewPage and PrintKeisen read, then
        ' runs PrintData. m_frmSyori must be opened first because PrintData drives the progress
        ' bar and cancel check through it. Returns 0 only when PrintData succeeds; on failure
        ' m_frmSyori is left open for the caller's Finally to close.
        Dim _Ret As Integer = -255
        Try
            PO_ErrMsg = ""

            ''' デザインファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo EXIT_PROC
            End If


            '進捗バー用フォーム表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})


            '帳票用条件文字列設定処理
            m_prtJoken.Length = 0
            ' MakeNewPage writes m_prtJoken into the **条件 cell of every page, so here the
            ' conditions are joined into a single line.
            m_prtJoken.Append(PrintTypeCombo.SelectedItem.Text & " ")
            m_prtJoken.Append("売上日: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.Append("得意先ｺｰﾄﾞ: " & m_Joken.TokskCd & " ")
            m_prtJoken.Append("商品ｺｰﾄﾞ: " & m_Joken.HinCdFr & "～" & m_Joken.HinCdTo & " ")

            If chkHaifu_Sumi.Checked = True AndAlso chkHaifu_Mi.Checked = True Then
                m_prtJoken.Append("配賦: 配賦済、未配賦")
            ElseIf chkHaifu_Sumi.Checked = True Then
                m_prtJoken.Append("配賦: 配賦済のみ")
            ElseIf chkHaifu_Mi.Checked = True Then
                m_prtJoken.Append("配賦: 未配賦のみ")
            End If


            ''デザインによりセルのスタート位置、行数などを設定
            m_Design_StartRow = 8

            ' The sort kind picks which template sheet MakeNewPage starts from; any other kind
            ' falls back to C_XLS_SHEET_NM.
            Select Case m_Joken.SortKind
                Case ExpenseListModule.ReportSortKind.DenNo
                    m_Design_ShtNm = C_XLS_SHEET_NM_DEN_NO
                Case ExpenseListModule.ReportSortKind.TokskCd
                    m_Design_ShtNm = C_XLS_SHEET_NM_TOKSK_CD
                Case Else
                    m_Design_ShtNm = C_XLS_SHEET_NM
            End Select

            ' Together with m_Design_StartRow of 8, these values fix the column span, page block
            ' size and detail rows per page used by the paging and border steps.
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_MeiCnt = C_DSN_MEI_CNT

            'Excelデータ作成
            If PrintData(PI_ForExcel) < 0 Then
                GoTo EXIT_PROC
            End If

            Dim formHandle As IntPtr
            formHandle = Me.Handle
            FK01.FK01_FncToTopGamen(formHandle, PO_ErrMsg)

            '進捗バー用フォーム終了
            m_frmSyori.Close()
            m_frmSyori = Nothing

            _Ret = 0

EXIT_PROC:
            Return (_Ret)

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally
        End Try
        Return _Ret

    End Function

    ''' <summary>主処理部</summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Writes every row of the first table in _dataSet into XlsxReport1, one detail line per
        ' row, starting a new page after every m_Design_MeiCnt rows. Returns 0 on completion; a
        ' cancel, a border failure or an exception leaves -255, and any message is shown here
        ' rather than returned.
        Dim strErrMsg As String = ""
        Dim dt As DataTable
        Dim i As Integer
        Dim PageNo As Integer = 0
        Dim prtPageNo As Integer
        Dim _Ret As Integer = -255
        Try
            With XlsxReport1
                dt = Me._dataSet.Tables(0)

                '進捗バー用設定
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

                '帳票設定
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The template path is set on FileName before Report.Start; Report.End is called
                ' on success and again in Finally, where its exceptions are discarded.
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Normal, C_XLS_SHEET_NM)
                .Report.File()

                PageNo = 1
                ' The first page is made before the loop from row 0, so the loop begins with
                ' prtPageNo at its default of 0 and never breaks the page when i is 0.
                MakeNewPage(PageNo, Me._dataSet.Tables(0).Rows(0), Me._dataSet.Tables(0).TableName, PI_ForExcel)
                dt = Me._dataSet.Tables(0)
                m_xlsOutRowCount = 0

                For i = 0 To dt.Rows.Count - 1

                    Dim dr As DataRow = dt.Rows(i)

                    ' Page break example: with m_Design_MeiCnt of 30, rows 0 to 29 fill page 1 as
                    ' prtPageNo 0 to 29; at i = 30 prtPageNo is 30, so page 2 starts and both
                    ' counters reset to 0.
                    If i <> 0 AndAlso prtPageNo >= m_Design_MeiCnt Then
                        '改ページ
                        PageNo += 1
                        MakeNewPage(PageNo, dt.Rows(i), dt.TableName, PI_ForExcel)
                        prtPageNo = 0
                        m_xlsOutRowCount = 0
                    End If

                    '各項目書式設定
                    .Cell("**数量", 0, prtPageNo).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**重量", 0, prtPageNo).Attr.Format = gstrFmtJurSyosuDisp
                    .Cell("**配賦後原単価", 0, prtPageNo).Attr.Format = gstrFmtTankaSyosuDisp

                    ' Amount cells get whole-number grouping while quantity, weight and unit cost
                    ' use the configured decimal formats just above; formats are applied on every
                    ' row, total rows included.
                    .Cell("**配賦前原価", 0, prtPageNo).Attr.Format = "#,##0"
                    .Cell("**諸経費", 0, prtPageNo).Attr.Format = "#,##0"
                    .Cell("**その他", 0, prtPageNo).Attr.Format = "#,##0"
                    .Cell("**配賦後原価", 0, prtPageNo).Attr.Format = "#,##0"
                    .Cell("**税抜売価", 0, prtPageNo).Attr.Format = "#,##0"
                    .Cell("**粗利額", 0, prtPageNo).Attr.Format = "#,##0"

                    '出力項目指定
                    If CInt(dr.Item("GOKEI_ROW")) = 0 Then
                        ' GOKEI_ROW of 0 marks a detail row that gets every field; any other value
                        ' is a total row that prints only the name and the six amounts and is then
                        ' made bold.
                        .Cell("**売上日", 0, prtPageNo).Value = Com06_DayFmt(CStr(dr.Item("DEN_YMD")))
                        .Cell("**売上伝票No", 0, prtPageNo).Value = CStr(dr.Item("DEN_NO"))
                        .Cell("**得意先コード", 0, prtPageNo).Value = CStr(dr.Item("TOKSK_CD")).Trim()
                        .Cell("**得意先略名", 0, prtPageNo).Value = CStr(dr.Item("TOKSK_RM")).Trim()
                        .Cell("**商品コード", 0, prtPageNo).Value = CStr(dr.Item("HIN_CD")).Trim()
                        .Cell("**品名", 0, prtPageNo).Value = CStr(dr.Item("HIN_NM1")).Trim()
                        .Cell("**規格・型番", 0, prtPageNo).Value = CStr(dr.Item("KIKAKU")).Trim()
                        .Cell("**LotNo", 0, prtPageNo).Value = CStr(dr.Item("LOT_NO")).Trim()

                        .Cell("**配賦前原価", 0, prtPageNo).Value = dr.Item("GEN_ZEIOFF_MOTO")
                        .Cell("**諸経費", 0, prtPageNo).Value = dr.Item("SYOKEIHI")
                        .Cell("**その他", 0, prtPageNo).Value = dr.Item("SONOTA")
                        .Cell("**配賦後原価", 0, prtPageNo).Value = dr.Item("GEN_ZEIOFF")
                        .Cell("**税抜売価", 0, prtPageNo).Value = dr.Item("ZEIOFF")
                        .Cell("**粗利額", 0, prtPageNo).Value = dr.Item("ARARI_KIN")

                        .Cell("**数量", 0, prtPageNo).Value = dr.Item("SUR")
                        .Cell("**重量", 0, prtPageNo).Value = dr.Item("JUR")

                        '配賦後原単価
                        Dim Kin_sa As Decimal = 0
                        ' The unit cost divides GEN_ZEIOFF by weight when G_TANKA_FL is K and
                        ' weight is nonzero, otherwise by quantity when that is nonzero, otherwise
                        ' stays 0. For example GEN_ZEIOFF 1000 and JUR 3 with flag K gives
                        ' 333.333…, rounded to gKetaTANKA_SYOSU_DISP places; a K row with zero
                        ' weight falls through to the quantity branch.
                        If CStr(dr.Item("G_TANKA_FL")) = "K" AndAlso CDec(dr.Item("JUR")) <> 0 Then
                            Kin_sa = COM07_RoundDecimal(CDec(dr.Item("GEN_ZEIOFF")) / CDec(dr.Item("JUR")), gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.UpDown, False)
                        ElseIf CDec(dr.Item("SUR")) <> 0 Then
                            Kin_sa = COM07_RoundDecimal(CDec(dr.Item("GEN_ZEIOFF")) / CDec(dr.Item("SUR")), gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.UpDown, False)
                        End If
                        .Cell("**配賦後原単価", 0, prtPageNo).Value = Kin_sa
                        .Cell("**原単価区分", 0, prtPageNo).Value = CStr(dr.Item("G_TANKA_FL"))

                    Else
                        ' The total row name is written untrimmed, unlike the detail fields above.
                        .Cell("**品名", 0, prtPageNo).Value = CStr(dr.Item("HIN_NM1"))
                        .Cell("**配賦前原価", 0, prtPageNo).Value = dr.Item("GEN_ZEIOFF_MOTO")
                        .Cell("**諸経費", 0, prtPageNo).Value = dr.Item("SYOKEIHI")
                        .Cell("**その他", 0, prtPageNo).Value = dr.Item("SONOTA")
                        .Cell("**配賦後原価", 0, prtPageNo).Value = dr.Item("GEN_ZEIOFF")
                        .Cell("**税抜売価", 0, prtPageNo).Value = dr.Item("ZEIOFF")
                        .Cell("**粗利額", 0, prtPageNo).Value = dr.Item("ARARI_KIN")

                    End If

                    If CInt(dr.Item("GOKEI_ROW")) <> 0 Then
                        ' The bold range uses the same index as PrintKeisen, m_Design_StartRow +
                        ' m_xlsOutRowCount - 1: with a start row of 8, the first line of a page is
                        ' index 7 and the third is 9, spanning column 1 to m_Design_Cols.
                        Dim strRowIdx As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                        .Pos(1, strRowIdx, m_Design_Cols, strRowIdx).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If

                    '罫線
                    If PrintKeisen() < 0 Then
                        GoTo EXIT_PROC
                    End If

                    ' Both counters advance only after the row is written and boxed, so the bold
                    ' step and PrintKeisen see the index of the current row.
                    prtPageNo += 1
                    m_xlsOutRowCount += 1

                    '進捗バー用カウントアップ
                    m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form process a click on its cancel button before
                    ' CancelClicked is read.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました。"
                        GoTo EXIT_PROC
                    End If
                Next
                .Report.End()
            End With
            _Ret = 0

EXIT_PROC:

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally
            Try
                ' Each end call is wrapped on its own so an exception from one does not skip the
                ' other or the message below.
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
        Return _Ret
    End Function

    ''' <summary>改ページ時に作成する帳票項目の設定を行う関数</summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow, ByVal PI_GroupRm As String, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' Starts page 1 on the chosen design sheet or moves to the next page, then fills the
        ' header tags at offset 0,0. Only PI_PageNo is read; the result is False on every path and
        ' PrintData does not use it.
        Dim _ret As Boolean = False

        With XlsxReport1

            If PI_PageNo = 1 Then
                .Page.Start(m_Design_ShtNm, "1")
            Else
                .Page.Next(True)
            End If

            .Page.Repeat(1, m_Design_PageRow)

            .Cell("**会社コード", 0, 0).Value = gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
            .Cell("**条件", 0, 0).Value = m_prtJoken
            ' InvariantInfo keeps the slash separators whatever the machine's culture settings
            ' are.
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            ''add start 2015/8/26
            .Cell("**規格・型番タイトル", 0, 0).Value = gstrKIKAKU_TITLE
            ''add end

        End With
        Return _ret
    End Function

    ''' <summary>明細行の罫線処理</summary>
    Private Function PrintKeisen() As Integer
        ' Draws thin black borders around the current output row, from column 1 to m_Design_Cols,
        ' using m_Design_StartRow and m_xlsOutRowCount as PrintData left them. Start and end rows
        ' are equal, so each call boxes exactly one row; returns 0, or -255 after showing an
        ' exception message.
        Dim strErrMsg As String = ""
        Dim _Ret As Integer = -255
        Try
            Dim BeforeTagStartCol As Integer = 1
            ' For example, an m_Design_Cols of 10 makes the box span columns 1 to 10.
            Dim BeforeTagEndCol As Integer = BeforeTagStartCol + m_Design_Cols - 1
            With Me.XlsxReport1
                Dim ll_Ittei_Rown, ll_Ittei_end_Rown As Integer
                ' Example: a start row of 8 and m_xlsOutRowCount of 2 give row index 9 for both
                ' the top and bottom edges.
                ll_Ittei_Rown = m_Design_StartRow + m_xlsOutRowCount - 1

                ll_Ittei_end_Rown = m_Design_StartRow + m_xlsOutRowCount - 1

                '罫線枠内
                .Pos(BeforeTagStartCol, ll_Ittei_Rown, BeforeTagEndCol, ll_Ittei_end_Rown).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                '罫線枠　上
                .Pos(BeforeTagStartCol, ll_Ittei_Rown, BeforeTagEndCol, ll_Ittei_Rown).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                '罫線枠　下
                .Pos(BeforeTagStartCol, ll_Ittei_end_Rown, BeforeTagEndCol, ll_Ittei_end_Rown).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                '罫線枠　左
                .Pos(BeforeTagStartCol, ll_Ittei_Rown, BeforeTagStartCol, ll_Ittei_end_Rown).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                '罫線枠　右
                .Pos(BeforeTagEndCol, ll_Ittei_Rown, BeforeTagEndCol, ll_Ittei_end_Rown).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

            End With
            _Ret = 0

EXIT_PROC:

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return _Ret
    End Function

    ''' <summary>
    ''' Forwards report library error events, together with the report control, to
    ''' Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    Private Function ReadIni() As Integer

        Dim strErrMsg As String = ""
        Dim _Ret As Integer = -255
        Try

            _Ret = 0

EXIT_PROC:
            Return (_Ret)

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return _Ret

    End Function

    Private Function WriteIni() As Integer

        Dim strErrMsg As String = ""
        Dim _Ret As Integer = -255
        Try

            _Ret = 0

EXIT_PROC:
            Return (_Ret)

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ReflectedType.ToString() & vbCrLf & objFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return _Ret

    End Function

    Private Sub spdBody_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles SalesSpread.CellDoubleClick
        ' Cancelling stops the grid's own double-click handling, and the click is routed to
        ' SubF6Syori, whose body is empty on this form.
        e.Cancel = True
        SubF6Syori()
    End Sub

End Class
