' Runs the function-key actions of a delivery-slip list screen: F7 uploads the selected slips, F9
' passes them to a CSV export dialog, and F10 prints them to up to four Excel-template reports.
' SubChangeMode sets which panels and function keys are usable for each mode and stores the mode
' in m_mode. F7, F9 and F10 each copy the selected grid rows from MDL_DL11_Main.m_dtDenpyo into
' MDL_DL11_Main.m_dtPrintOn, which the later calls read. F10 first resolves a printer for each
' checked report with CheckZenkaiPritner, then for each report sets that printer, builds the
' report with PrintData, previews or prints it, and updates a flag. Errors are gathered into one
' message string that the Finally block shows, and the same Finally block closes the shared
' progress dialog MDL_DL11_Main.m_frmSyori.
Partial Public Class DeliveryInvoicePrintForm
    Inherits FRM_COM01_001

#Region "メンバー定数"

#Region "メンバー定数 *Private(Friend)"
    ' Excelシート名 : 納品書
#End Region

#End Region

#Region "メンバー変数"

#End Region

#Region "デザイナー用定義"

#Region "UI項目定義 *Friend "
#End Region

#End Region

    ''' <summary>
    ''' 画面表示モードを変更する
    ''' </summary>
    ''' <param name="PI_Mode">変更後のモード</param>
    Private Sub SubChangeMode(ByVal PI_Mode As DeliveryInvoicePrintForm.MyMode)

        '***  ローカル宣言  ***
        Dim strErrMsg As String                     ' エラーメッセージ

        ' An empty string means no error. The Finally block shows a message box only when a Case
        ' branch or the Catch has filled this string.
        strErrMsg = ""

        Try

            '処理モード別コントロール制御
            Select Case PI_Mode
                '●異常時
                Case DeliveryInvoicePrintForm.MyMode.InitErr
                    ' On an initialisation error the condition panel pnl1 is hidden and F5 to F11
                    ' are all set OutOfUse, so no action can be started from this screen.
                    Me.pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    '●指定条件読込時
                Case MyMode.Init
                    ' Condition-entry mode shows pnl1 and keeps F5 to F11 unusable. The list panel
                    ' Panel2 stays hidden until a search moves the screen to Hyoji, and focus goes
                    ' to rdoHakkoYet.
                    Me.pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.Panel2.Visible = False
                    Me.ActiveControl = rdoHakkoYet
                    '●条件入力後一覧表示モード
                Case MyMode.Hyoji
                    ' List mode shows Panel2 and spdBody and enables F9 (CSV) and F10 (print). F7
                    ' (upload) is enabled only when FK01.gunyWEB_REPORT_OPTION equals Ari; F5, F6,
                    ' F8 and F11 stay OutOfUse.
                    Me.Panel2.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    End If

                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.spdBody.Visible = True
                    Me.ActiveControl = Me.spdBody

                ' Any other mode value builds a parameter-error text that includes the numeric
                ' mode and the procedure name. It is shown by the Finally block.
                Case Else
                    '表示モードパラメータ不正
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & PI_Mode & _
                                "  SubChangeModeプロシージャ"

            End Select

            'モードの保持
            m_mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with the
            ' declaring type and the method name after the exception text. The Catch blocks below
            ' build their messages the same way.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                                objStackFrame.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                ' Every dialog on this screen uses the constant C_XLS_SHEET_NM_NOHIN as its title.
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "ファンクションキー制御用 親子関係処理"
    ''' <summary>
    ''' The F5, F6, F8 and F11 overrides do nothing, and SubChangeMode keeps those keys OutOfUse in
    ''' every mode it handles.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub

    ''' <summary>
    ''' Upload action. It checks the selection, the WebReport flags and the template file, then
    ''' empties the temp folder, copies the selected slips, loads detail data and calls
    ''' Upload_WR_Denpyo. In m_sokuden mode it then asks whether to go on to printing.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        Dim strErrMsg As String

        '***  ローカル宣言  ***
        strErrMsg = ""  'エラーメッセージ

        ' Upload_WR_Denpyo fills this through ByRef. The completion message below appears only
        ' when it comes back as exactly 1.
        Dim errAryCount As Integer = 0

        Try
            ' Reset on every run. It is set to 1 only when, in m_sokuden mode, the user declines
            ' to continue to printing after the upload.
            m_PriSkipFl = 0

            ' GetSelections returns one CellRange per selected block in the grid. An empty array
            ' means nothing is selected, and the action stops before the form is disabled.
            Dim arrRange() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections
            If arrRange.Length = 0 Then
                strErrMsg = "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください"
                Exit Try
            End If

            '2018.07.31 速伝入力は問答無用でアップロードOK
            ' 2018.06.06 詳細条件がすべてOFFの場合、仮エラーとする
            If Not m_sokuden AndAlso
                Not MDL_DL11_Main.m_Joken.WrOn_Nouhin AndAlso
                Not MDL_DL11_Main.m_Joken.WrOn_NouhinHikae AndAlso
                Not MDL_DL11_Main.m_Joken.WrOn_Seikyu AndAlso
                Not MDL_DL11_Main.m_Joken.WrOn_3ren Then
                ' Outside m_sokuden mode, at least one of the four WrOn flags in
                ' MDL_DL11_Main.m_Joken must be on. Otherwise the upload is refused before any
                ' file work starts.
                strErrMsg = "詳細設定の「WebReport対象」のチェックのいずれかをONにしてください"
                Exit Try
            End If

            ' フォーム入力無効、マウスカーソルを砂時計に
            Me.Enabled = False
            ' The form is disabled and shows a wait cursor from here on. The Finally block
            ' re-enables it on every exit path, including the Exit Try branches.
            Me.Cursor = Cursors.WaitCursor

            '-------------------------------------------------
            ' デザインファイルの存在チェック

            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, _
                                           False) <> 0 Then
                ' Com05_CheckFileExist is treated as reporting a missing file when it returns
                ' anything other than 0. The message includes the full template path.
                strErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' ＣＳＶｱｯﾌﾟﾛｰﾄﾞ用ディレクトリが無ければ作成する。v1.04
            Dim strUploadTempDir As String = FK01.gstrMyTmpDirNm & "\" & "WRUploadTemp"
            ' The WRUploadTemp folder under FK01.gstrMyTmpDirNm is emptied if it exists and
            ' created if it does not, so it holds only the files this run writes.
            If System.IO.Directory.Exists(strUploadTempDir) Then
                For Each wkFileNm As String In System.IO.Directory.GetFiles(strUploadTempDir)
                    System.IO.File.Delete(wkFileNm)
                Next
            Else
                System.IO.Directory.CreateDirectory(strUploadTempDir)
            End If

            '-------------------------------------------------
            ' データセットから対象レコード取り出し
            MDL_DL11_Main.m_dtPrintOn = MDL_DL11_Main.m_dtDenpyo.Clone()
            ' Clone copies only the schema, and each range imports rows Row to Row+RowCount-1. For
            ' example, selecting grid rows 2 to 4 and row 7 gives ranges (2,3) and (7,1), so four
            ' rows are imported in selection order. This relies on grid row indexes matching
            ' m_dtDenpyo row indexes, and a row that lies in two overlapping ranges is imported
            ' twice.
            For i As Integer = 0 To arrRange.Length - 1
                Dim intTargetCntR As Integer = arrRange(i).RowCount
                Dim intTargetRow As Integer = arrRange(i).Row
                For r As Integer = 0 To intTargetCntR - 1
                    Dim dataRow As Integer = intTargetRow + r
                    MDL_DL11_Main.m_dtPrintOn.ImportRow(MDL_DL11_Main.m_dtDenpyo.Rows(dataRow))
                Next
            Next

            '-------------------------------------------------
            ' 印刷データの取得
            If SalesPrintData.GetData_Meisai(_dataSet, strErrMsg) < 0 Then Exit Try
            ' The operation log records the trimmed DEN_NO of the first row of m_dtMeisai and the
            ' number of selected slips. Because it reads Rows(0), GetData_Meisai must have
            ' returned at least one detail row.
            FK01.FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の売上No: " & _
                CStr(MDL_DL11_Main.m_dtMeisai.Rows(0)("DEN_NO")).Trim() & _
                ", 指定伝票件数: " & MDL_DL11_Main.m_dtPrintOn.Rows.Count)

            errAryCount = 0

            ' UPLOD対象データをアップロード
            If Upload_WR_Denpyo(strUploadTempDir, _
                            errAryCount, strErrMsg) <> 0 Then
                ' A nonzero return from Upload_WR_Denpyo ends the action. Any message it put into
                ' strErrMsg is shown by the Finally block.
                Exit Try
            End If

            If errAryCount = 1 Then
                ' 'ｱｯﾌﾟﾛｰﾄﾞしました。
                If m_sokuden Then
                    ' The default button is No (Button2). Any answer other than Yes sets
                    ' m_PriSkipFl to 1.
                    If MessageBox.Show("電子帳簿「" & C_XLS_SHEET_NM_NOHIN & "」をアップロードしました。" & vbCrLf & _
                                       "続けて印刷処理を行いますか？", C_XLS_SHEET_NM_NOHIN, _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then

                        m_PriSkipFl = 1     '印刷スキップする

                    End If
                Else
                    ' Outside m_sokuden mode the user only gets a plain information box, with no
                    ' printing prompt.
                    MessageBox.Show("電子帳簿「" & C_XLS_SHEET_NM_NOHIN & "」をアップロードしました", C_XLS_SHEET_NM_NOHIN, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                                objStackFrame.GetMethod().Name
        Finally

            ' The progress dialog is closed here if it is still open, and FK01_FncToTopGamen is
            ' called first only when m_sokuden is off. Exceptions are swallowed so the form is
            ' still re-enabled and the message still shown.
            Try
                If MDL_DL11_Main.m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If

                    MDL_DL11_Main.m_frmSyori.Close()
                    MDL_DL11_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' フォーム入力無効、マウスカーソル砂時計を元に戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' The error message is shown only after the form has been re-enabled and the cursor
            ' restored.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub


    ''' <summary>
    ''' CSV action. It copies the selected rows into m_dtPrintOn the same way as F7 and opens the
    ''' export dialog modally. It does no template check and does not disable the form.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

        Dim strErrMsg As String

        '***  ローカル宣言  ***
        strErrMsg = ""  'エラーメッセージ

        Try
            Dim arrRange() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections
            If arrRange.Length = 0 Then
                strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            '-------------------------------------------------

            ' データセットから対象レコード取り出し
            MDL_DL11_Main.m_dtPrintOn = MDL_DL11_Main.m_dtDenpyo.Clone()
            For i As Integer = 0 To arrRange.Length - 1
                Dim intTargetCntR As Integer = arrRange(i).RowCount
                Dim intTargetRow As Integer = arrRange(i).Row
                For r As Integer = 0 To intTargetCntR - 1
                    Dim dataRow As Integer = intTargetRow + r
                    MDL_DL11_Main.m_dtPrintOn.ImportRow(MDL_DL11_Main.m_dtDenpyo.Rows(dataRow))
                Next
            Next

            ' The dialog is created with the Nouhin target and receives the selected rows through
            ' SourceTable. It is disposed once ShowDialog returns.
            Dim FRM_FK31 As New CsvExportForm(CsvExportForm.genmFK31_target.Nouhin)
            FRM_FK31.SourceTable = MDL_DL11_Main.m_dtPrintOn
            FRM_FK31.ShowDialog(Me)
            FRM_FK31.Dispose()

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                                objStackFrame.GetMethod().Name
        Finally

            Try
                If MDL_DL11_Main.m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If

                    MDL_DL11_Main.m_frmSyori.Close()
                    MDL_DL11_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' フォーム入力無効、マウスカーソル砂時計を元に戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Print action. It validates the selection, the output checkboxes, the template and all
    ''' printers before reading any data. It then generates, outputs and flags each checked report
    ''' in turn, and the Finally block resets the default printer.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String

        ' 各帳票の出力チェック時の印刷用プリンター v1.04
        Dim arrPrintNM() As String = {"", "", "", ""}

        '***  ローカル宣言  ***
        strErrMsg = ""  'エラーメッセージ

        Try
            Dim arrRange() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections
            If arrRange.Length = 0 Then
                strErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            '選択されたチェック帳票が無ければ入力エラー
            If m_chkInsatuOn(0).Checked = False AndAlso _
                m_chkInsatuOn(1).Checked = False AndAlso _
                m_chkInsatuOn(2).Checked = False AndAlso _
                m_chkInsatuOn(3).Checked = False Then

                ' At least one of the four m_chkInsatuOn checkboxes must be on. Otherwise nothing
                ' is printed and the form is never disabled.
                strErrMsg = "出力チェックのいずれかをONにしてください"
                Exit Try
            End If

            ' フォーム入力無効、マウスカーソルを砂時計に
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '-------------------------------------------------
            ' デザインファイルの存在チェック

            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, _
                                           False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            'v1.04 全プリンタの指定（1度の指示で出力されるする為、最初に全てプリンタの検証を行う）
            If CheckZenkaiPritner(arrPrintNM, strErrMsg) < 0 Then
                ' All printers are resolved before any data is read or any report is built. A
                ' missing printer therefore stops the whole run before the first report is output.
                Exit Try
            End If

            '-------------------------------------------------
            ' データセットから対象レコード取り出し
            MDL_DL11_Main.m_dtPrintOn = MDL_DL11_Main.m_dtDenpyo.Clone()
            For i As Integer = 0 To arrRange.Length - 1
                Dim intTargetCntR As Integer = arrRange(i).RowCount
                Dim intTargetRow As Integer = arrRange(i).Row
                For r As Integer = 0 To intTargetCntR - 1
                    Dim dataRow As Integer = intTargetRow + r
                    MDL_DL11_Main.m_dtPrintOn.ImportRow(MDL_DL11_Main.m_dtDenpyo.Rows(dataRow))
                Next
            Next

            '-------------------------------------------------
            ' 印刷データの取得
            If SalesPrintData.GetData_Meisai(_dataSet, strErrMsg) < 0 Then Exit Try
            ' Same log entry as the upload, but under the issue label, with DEN_NO converted by
            ' CInt instead of trimmed as text.
            FK01.FK01_WriteOpeLog("発行", "1行目の売上No: " & _
                                  CInt(MDL_DL11_Main.m_dtMeisai.Rows(0)("DEN_NO")) & _
                                  ", 指定伝票件数: " & MDL_DL11_Main.m_dtPrintOn.Rows.Count)

            ' Index i links m_chkInsatuOn(i), m_docNm(i) and arrPrintNM(i). For example, with only
            ' boxes 0 and 2 checked, two reports are generated in order 0 then 2, each on its own
            ' resolved printer.
            For i As Integer = 0 To 3
                ' 印刷対象ならレポート記録
                If m_chkInsatuOn(i).Checked Then
                    ' m_nowDocNm is read by PrintData as the report sheet name and by the preview
                    ' as the document name.
                    m_nowDocNm = m_docNm(i)     ' WEB用帳票名

                    'v1.04 印刷対象ならプリンタ設定
                    FK01.FK01_SetDefaultPrinter(arrPrintNM(i))

                    '-------------------------------------------------
                    ' データ印刷（レポート生成）
                    If PrintData(strErrMsg) < 0 Then
                        'エラー時は復元処理を行わない
                        Exit Try
                    End If

                    ' The preview form gets the document name, a file path under
                    ' FK01.gstrMyTmpDirNm and the resolved printer. chkPreview chooses between a
                    ' modal preview and direct printing.
                    Dim frmPreview As New FRM_COM01_Preview(m_nowDocNm, FK01.gstrMyTmpDirNm & "\" & m_nowDocNm, arrPrintNM(i))
                    frmPreview.SetDocument(Me.XlsxReport1.GetDocument(m_nowDocNm))
                    If chkPreview.Checked Then
                        frmPreview.ShowDialog(Me)
                    Else
                        frmPreview.PrintDirect()
                    End If
                    ' After output, SalesPrintData.UpdateFl_DEN_FL updates the flag for this
                    ' report. A failure there, or in PrintData, ends the loop, so later reports
                    ' are neither printed nor flagged.
                    frmPreview.Dispose()
                    frmPreview = Nothing

                    '-------------------------------------------------
                    ' 対象帳票仮印刷ONを更新
                    If SalesPrintData.UpdateFl_DEN_FL(strErrMsg) < 0 Then
                        ' エラー時は復元処理を行わない
                        Exit Try
                    End If
                End If
            Next
        Catch ex As Exception
            ' On an exception the message is built the same way as in SubChangeMode.
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                                objStackFrame.GetMethod().Name
        Finally
            'v1.04
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)  'プリンタの設定、初期化

            ' By this point the default printer has already been reset to
            ' FK01.gstrDefaultPrinterNm, whichever path left the Try. Any open progress dialog is
            ' then closed as in F7.
            Try
                If MDL_DL11_Main.m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If

                    MDL_DL11_Main.m_frmSyori.Close()
                    MDL_DL11_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' フォーム入力無効、マウスカーソル砂時計を元に戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_NOHIN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()

    End Sub
#End Region

    ''' <summary>
    ''' 出力チェックボックスの都度プリンタ（非既定プリンタ）の検証
    ''' </summary>
    ''' <param name="PO_PrinterNm">返　し：検証が終わった、プリンタ名　　１印刷単位の全消しあり</param>
    ''' <param name="PO_ErrMsg">返　し：メッセージ（空：エラー無し）</param>
    ''' <returns>0:終了、-1:異常終了 </returns>
    ''' <remarks>  戻り値=0またPI_ErrMsg:空の時　→　OK</remarks>
    Private Function CheckZenkaiPritner( _
                    ByRef PO_PrinterNm() As String, _
                    ByRef PO_ErrMsg As String) As Integer
        ' The return stays at -255 unless the loop finishes. Any exception, or an abort for a
        ' missing printer, gives the caller a negative result.
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            '-------------------------------------------------
            ' 各プリンタ

            Dim i As Integer

            ' Each slot is cleared first, so reports whose box is unchecked end up with an empty
            ' printer name.
            For i = 0 To 3
                PO_PrinterNm(i) = ""            ' v1.04 初期化  
                Dim strPrinterNm As String = ""         ' 印刷対象プリンタ
                Dim tmpPrinterNm As String = ""

                '出力チェックされている場合のみ印刷処理を行う
                If m_chkInsatuOn(i).Checked Then

                    Dim bolDefPrinter As Boolean = False

                    'cChkInsatu(0-3)様の名称でiniファイルから各プリンタ登録済み名を取得
                    Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_DL11_Main.m_iniKeyPrinterNm(i), tmpPrinterNm)
                    ' The printer name saved in the ini file (section Me.Name, key
                    ' m_iniKeyPrinterNm(i)) is passed to Com02_CheckWanPrinter. That call returns
                    ' a string and also fills strPrinterNm and bolDefPrinter by reference.
                    Dim strFncRet As String = ""
                    strFncRet = Com02.Com02_CheckWanPrinter(tmpPrinterNm, strPrinterNm, _
                                                             bolDefPrinter)

                    'プリンタの検証を行い、登録済みプリンタが無ければ検索プリンターをセット、その検索プリンターも無ければエラー（プレビュー時のみプリンタ有無を問わず動作するため検証が通らない場合でも処理を継続する
                    If strFncRet = "" Then
                        ' If the check returns an empty string, the fallback strPrinterNm is used
                        ' instead. Example: with an empty return and an empty fallback, printing
                        ' aborts when preview is off, but with preview on the empty name is kept
                        ' and the run continues. A non-empty return is stored as the printer name.
                        strFncRet = strPrinterNm
                        If chkPreview.Checked = False And strFncRet = "" Then

                            '印刷中止
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                            "プリンタを設定してください" _
                                            , C_XLS_SHEET_NM_NOHIN _
                                            , MessageBoxButtons.OK)
                            ' Leaving here keeps intRtn at -255 and PO_ErrMsg empty. The message
                            ' box has already been shown, so the caller stops without a second
                            ' dialog.
                            Exit Try

                        End If
                    End If
                    PO_PrinterNm(i) = strFncRet
                End If
            Next
            ' Reached only after all four slots are handled, whether checked or not.
            intRtn = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                                objStackFrame.GetMethod().Name
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 各帳票印刷（1帳票単位の印刷)
    ''' </summary>
    ''' <param name="PO_ErrMsg">返　し：メッセージ（空：エラー無し）</param>
    ''' <returns>0:終了、-1:異常終了 </returns>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        ' Builds the report for m_nowDocNm into XlsxReport1 while a progress dialog runs. It
        ' returns 0 on success and -255 on failure or cancel.
        Dim intRtn As Integer = -255

        Try
            ' The progress dialog created below is stored in MDL_DL11_Main.m_frmSyori, where the
            ' callers' Finally blocks also look for it.
            PO_ErrMsg = ""

            '-------------------------------------------------
            'ver1.04
            MDL_DL11_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中　　" & m_nowDocNm})

            ' プログレスＢＡＲ設定
            MDL_DL11_Main.m_frmSyori.SetBarValue(MDL_DL11_Main.m_dtPrintOn.Rows.Count, 0, 0)

            If Not m_sokuden Then
                ' Outside m_sokuden mode the bar maximum is the number of selected slips. In
                ' m_sokuden mode it is reset to 1 below.
                MDL_DL11_Main.m_frmSyori.SetBarValue(MDL_DL11_Main.m_dtPrintOn.Rows.Count, 0, 0)
                With Me.XlsxReport1
                    'テンプレートの設定
                    .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                    ' ファイルの出力

                    .Report.Start(AdvanceSoftware.VBReport.ReportMode.Report, m_nowDocNm)
                    ' Start opens report mode with m_nowDocNm as the name, and File loads the
                    ' template set through FileName just above.
                    .Report.File()
                    Dim dataRowSortOut() As DataRow
                    ' With SortTokskCd on, rows are ordered by TOKSK_CD ascending, then DEN_YMD
                    ' and DATA_NO descending. Otherwise only the date and number order is used.
                    ' Example: two rows with the same DEN_YMD and DATA_NO 5 and 9 print 9 first.
                    If MDL_DL11_Main.m_Joken.SortTokskCd Then
                        dataRowSortOut = _
                               MDL_DL11_Main.m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, DATA_NO DESC ")
                    Else    'デフォルト
                        dataRowSortOut = _
                               MDL_DL11_Main.m_dtPrintOn.Select("", "DEN_YMD DESC, DATA_NO DESC ")
                    End If

                    ' Each slip's DATA_NO goes to PrintDenpyo. A negative return ends the build
                    ' with intRtn still -255.
                    For i As Integer = 0 To dataRowSortOut.Length - 1
                        ' 明細情報印字
                        If PrintDenpyo(CInt(dataRowSortOut(i)("DATA_NO"))) < 0 Then
                            Exit Try
                        End If

                        ' 処理中ダイアログが表示されていれば件数をカウントアップ
                        If MDL_DL11_Main.m_frmSyori IsNot Nothing Then
                            ' DoEvents lets a click on the dialog's cancel button be processed
                            ' between slips. A cancel sets the message and leaves before
                            ' Report.End.
                            MDL_DL11_Main.m_frmSyori.CountUp(0)
                            ' 処理中ダイアログが表示されていれば中止チェック
                            System.Windows.Forms.Application.DoEvents()         ' 画面の再描画
                            If MDL_DL11_Main.m_frmSyori.CancelClicked Then
                                PO_ErrMsg = "処理を中止しました。"
                                Exit Try
                            End If
                        End If
                    Next
                    .Report.End()
                End With
            Else
                ' In m_sokuden mode only the single slip m_Joken.DataNo is printed and m_dtPrintOn
                ' is not read, so the bar maximum is 1.
                MDL_DL11_Main.m_frmSyori.SetBarValue(1, 0, 0)
                With Me.XlsxReport1
                    'テンプレートの設定
                    .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                    .Report.Start(AdvanceSoftware.VBReport.ReportMode.Report, m_nowDocNm)
                    .Report.File()

                    ' 明細情報印字
                    If PrintDenpyo(CInt(MDL_DL11_Main.m_Joken.DataNo)) < 0 Then
                        Exit Try
                    End If
                    ' 処理中ダイアログが表示されていれば件数をカウントアップ
                    If MDL_DL11_Main.m_frmSyori IsNot Nothing Then
                        MDL_DL11_Main.m_frmSyori.CountUp(0)
                        ' 処理中ダイアログが表示されていれば中止チェック
                        System.Windows.Forms.Application.DoEvents()         ' 画面の再描画
                        If MDL_DL11_Main.m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If

                    .Report.End()
                End With
            End If

            ' On success the dialog is closed here, so the callers' Finally blocks find m_frmSyori
            ' Nothing. PO_ErrMsg is passed to FK01_FncToTopGamen when m_sokuden is off.
            If MDL_DL11_Main.m_frmSyori IsNot Nothing Then
                If Not m_sokuden Then
                    FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If

                MDL_DL11_Main.m_frmSyori.Close()
                MDL_DL11_Main.m_frmSyori = Nothing
            End If

            intRtn = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            Dim objStackFrame As System.Diagnostics.StackFrame
            objStackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                                objStackFrame.GetMethod().Name
        Finally
            ' Page.End runs on every exit, including cancel and errors where Report.End was
            ' skipped. Exceptions from it are ignored.
            Try
                Me.XlsxReport1.Page.End()
            Catch ex As Exception

            End Try
        End Try
        Return intRtn
    End Function
End Class
