' Runs the function-key actions for the invoice list: F7 uploads, F9 exports through a dialog, F10
' prints or previews, and F11 writes to a chosen folder, while F8 does nothing. Each action copies
' the grid's selected rows from FK26.SummaryTable into m_dtPrintOn, the shared work table that the
' later data, print and upload methods read. The upload, print and PDF keys then follow a fixed
' order: add the Sumi column, call GetData_Seiqsyo, drop any old SeqR12 table from m_dsSeq, call
' GetData_R12, close the m_frmSyori progress form, then reset Sumi before each output pass. Any
' failure fills wMsg and jumps out, and each Finally block re-enables the form and shows that one
' message.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    '請求書(正) シート名


    Protected Overrides Sub SubF7Syori()
        ' Holds the single message shown in Finally. Each check or failure sets it and leaves with
        ' Exit Try, so an empty string at the end means success or a quiet cancel.
        Dim wMsg As String = ""
        ' F7 outputs only the original sheet, so only index 0 is ever read here.
        Dim wSheetNm() As String = {C_XLS_SHEET_NM_SEI}
        ' Stays 0 unless Upload_WR_Denpyo changes it, and the completion message appears only when
        ' it is 1.
        Dim wPrintOn As Integer = 0
        Dim wSelections() As CellRange
        Dim wPrintTempDir As String

        Try
            '選択部分取得
            wSelections = spdBody_Sheet1.GetSelections()
            ' An empty selection stops before the form is disabled, and the message is shown from
            ' Finally.
            If wSelections.Length = 0 Then
                wMsg = "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください"
                Exit Try
            End If

            ' The form stays disabled until Finally re-enables it, whichever way the Try is left.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'デザインファイルチェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                wMsg = "デザインファイルがありません" & vbCrLf & _
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '印刷一時フォルダーの作成とファイル全削除
            wPrintTempDir = gstrMyTmpDirNm & "\" & "WRUploadTemp"
            ' Files left in the upload folder from an earlier run are deleted one by one, so the
            ' upload starts from an empty folder. Subfolders are not touched.
            If System.IO.Directory.Exists(wPrintTempDir) Then
                Dim wList() As String = System.IO.Directory.GetFiles(wPrintTempDir)
                For i As Integer = 0 To wList.Length - 1
                    System.IO.File.Delete(wList(i))
                Next
            Else
                'Tempフォルダー作る
                System.IO.Directory.CreateDirectory(wPrintTempDir)
            End If

            '印刷ワークデーブル⇒mFK26_SEIQを全コピー
            m_dtPrintOn = FK26.SummaryTable.Clone()
            ' The Clone above copies only the columns, so m_dtPrintOn starts empty and is filled
            ' in selection order.
            For inti As Integer = 0 To wSelections.Length - 1
                For intj As Integer = 0 To wSelections(inti).RowCount - 1
                    ' Selection row numbers index FK26.SummaryTable directly, so grid rows must stay
                    ' in the same order as the table rows. A range at Row 3 with RowCount 2
                    ' imports rows 3 and 4. Overlapping ranges import the same row twice.
                    Dim wrowno As Integer = wSelections(inti).Row + intj
                    m_dtPrintOn.ImportRow(FK26.SummaryTable.Rows(wrowno))
                Next
            Next
            ' Sumi is added only to the copy, after the rows are imported, so FK26.SummaryTable
            ' never gets it. A fresh clone on every key press means the column is never added
            ' twice.
            m_dtPrintOn.Columns.Add("Sumi", System.Type.GetType("System.Int32"))

            'エクセルの内容を作成
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中"})
            ' A negative result ends processing. wMsg is passed in so the method's text can reach
            ' the message shown in Finally.
            If GetData_Seiqsyo(wMsg) < 0 Then
                Exit Try
            End If

            '2022/01/04 add -s
            FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "締切日: " & txtSimeDate.Text & _
                             ", 1行目の請求先コード: " & CStr(m_dtPrintOn.Rows(0).Item("SEQSK_CD")) & _
                             ", 指定伝票件数: " & CStr(m_dtPrintOn.Rows.Count))
            '2022/01/04 add -e

            '2021/08/11 add -s
            If Not m_dsSeq.Tables("SeqR12") Is Nothing Then
                ' Any SeqR12 table left by an earlier press is removed first, so GetData_R12
                ' always runs against a data set without it.
                m_dsSeq.Tables.Remove("SeqR12")
            End If
            '2021/08/11 add -e

            If GetData_R12(wMsg) < 0 Then
                Exit Try
            End If

            ' Closes the progress form once data is loaded. Any error here is swallowed so it
            ' cannot stop the upload.
            Try
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------START
                FK01_FncToTopGamen(Me.Handle, "")
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------E N D
                m_frmSyori.Close()
                ' Clearing the reference makes the Nothing check in Finally skip a second Close.
                m_frmSyori = Nothing
            Catch ex As Exception

            End Try


            'シート名設定
            m_nowDocNm = wSheetNm(0)

            '処理済みフラグ初期化
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                ' Every row starts unprocessed (0) before the upload. The column had no values
                ' since it was added after the import.
                m_dtPrintOn.Rows(i)("Sumi") = 0
            Next

            'アップロード実行
            If Upload_WR_Denpyo(wPrintTempDir, wPrintOn, wMsg) <> 0 Then
                Exit Try
            End If
            ' A success message shows directly. wMsg stays empty, so Finally shows nothing more.
            If wPrintOn = 1 Then
                MessageBox.Show("電子帳簿「請求書（正）」をアップロードしました", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Exit Try

        Catch ex As Exception
            ' Frame 0 of a trace built with 0 is this method, so the message ends with this class
            ' name and the method name.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0) ' 呼び出し元メソッドの名前取得用
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Try

        Finally
            ' Runs on every exit path: it brings the screen forward, closes any progress form
            ' still open and restores the form before showing wMsg.
            Try
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------START
                FK01_FncToTopGamen(Me.Handle, "")
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------E N D
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' F8 has no action on this screen.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

    End Sub


    ''' <summary>
    ''' The export action only copies the selected rows and hands them to the export dialog. It
    ''' checks no template, adds no Sumi column and makes no progress form.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        Dim wMsg As String = ""
        Dim wSelections() As CellRange

        Try
            '選択部分取得
            wSelections = spdBody_Sheet1.GetSelections()
            If wSelections.Length = 0 Then
                wMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            '印刷ワークデーブル⇒mFK26_SEIQを全コピー
            m_dtPrintOn = FK26.SummaryTable.Clone()
            ' Same row copy as the other keys: each range's Row plus offset indexes
            ' FK26.SummaryTable.
            For inti As Integer = 0 To wSelections.Length - 1
                For intj As Integer = 0 To wSelections(inti).RowCount - 1
                    Dim wrowno As Integer = wSelections(inti).Row + intj
                    m_dtPrintOn.ImportRow(FK26.SummaryTable.Rows(wrowno))
                Next
            Next

            '2021/07/28 GridEXエクセル出力対応 -----------------------START
            Dim dlg As New CsvExportForm(CsvExportForm.genmFK31_target.Seiqsyo)
            ' The dialog receives m_dtPrintOn itself, filtered to the chosen rows, together with
            ' the closing date from m_Joken.
            dlg.SourceTable = m_dtPrintOn
            dlg.m_FK31_SimeYmd = m_Joken.SimeYmd
            dlg.ShowDialog(Me)
            ' Disposed right after the modal dialog returns, whatever the user chose in it.
            dlg.Dispose()
            '2021/07/28 GridEXエクセル出力対応 -----------------------E N D


            Exit Try

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0) ' 呼び出し元メソッドの名前取得用
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Try

        Finally
            Try
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------START
                FK01_FncToTopGamen(Me.Handle, "")
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------E N D
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            ' Re-enabling is harmless here even though this action never disables the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Prints the original and/or the copy. Index 0 of each array below belongs to the original and
    ''' index 1 to the copy, matching m_chkInsatuOn.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim wMsg As String = ""
        ' Filled by CheckZenkaiPritner with one printer name per side, original first.
        Dim wDeviceName() As String = {"", ""}
        Dim wSheetNm() As String = {C_XLS_SHEET_NM_SEI, "請求書 控"}
        Dim wSelections() As CellRange

        Try
            '選択部分取得
            wSelections = spdBody_Sheet1.GetSelections()
            If wSelections.Length = 0 Then
                wMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            '正控はどちらかにチェックがないとエラー
            If (m_chkInsatuOn(0).Checked = False) AndAlso (m_chkInsatuOn(1).Checked = False) Then
                wMsg = "出力で「正」か「控」のどちらかをチェックONにしてください"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'デザインファイルチェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                wMsg = "デザインファイルがありません" & vbCrLf & _
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '前回プリンターチェック
            If CheckZenkaiPritner(wDeviceName, wMsg) < 0 Then
                Exit Try
            End If

            '印刷ワークデーブル⇒mFK26_SEIQを全コピー
            m_dtPrintOn = FK26.SummaryTable.Clone()
            For inti As Integer = 0 To wSelections.Length - 1
                For intj As Integer = 0 To wSelections(inti).RowCount - 1
                    Dim wrowno As Integer = wSelections(inti).Row + intj
                    m_dtPrintOn.ImportRow(FK26.SummaryTable.Rows(wrowno))
                Next
            Next
            ' A new column on a fresh clone, as in the upload action. It tracks which rows a pass
            ' has handled.
            m_dtPrintOn.Columns.Add("Sumi", System.Type.GetType("System.Int32"))

            'エクセルの内容を作成
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中"})
            If GetData_Seiqsyo(wMsg) < 0 Then
                Exit Try
            End If

            '2021/06/21 add -s
            FK01_WriteOpeLog("発行", "締切日: " & txtSimeDate.Text & _
                             ", 1行目の請求先コード: " & CStr(m_dtPrintOn.Rows(0).Item("SEQSK_CD")) & _
                             ", 指定伝票件数: " & CStr(m_dtPrintOn.Rows.Count))
            '2021/06/21 add -e

            '2021/08/11 add -s
            If Not m_dsSeq.Tables("SeqR12") Is Nothing Then
                m_dsSeq.Tables.Remove("SeqR12")
            End If
            '2021/08/11 add -e

            If GetData_R12(wMsg) < 0 Then
                Exit Try
            End If

            Try
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------START
                FK01_FncToTopGamen(Me.Handle, "")
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------E N D
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch ex As Exception

            End Try

            ' Pass 0 outputs the original and pass 1 the copy.
            For intib As Integer = 0 To 1

                '処理済みフラグ初期化
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    ' Reset on each pass, so the copy pass again starts with every row unprocessed
                    ' after the original pass.
                    m_dtPrintOn.Rows(i)("Sumi") = 0
                Next

                ' An unchecked side is skipped. A checked side runs even with an empty printer name,
                ' which CheckZenkaiPritner leaves only when preview is on.
                If m_chkInsatuOn(intib).Checked Then

                    'シート名設定
                    m_nowDocNm = wSheetNm(intib)

                    'プリンターセット
                    FK01_SetDefaultPrinter(wDeviceName(intib))

                    '印刷実行
                    If PrintData(wMsg, "") < 0 Then
                        ' A failed print ends the whole action, so the copy is skipped when the
                        ' original fails.
                        Exit Try
                    End If

                    'プレビュー
                    Dim wPreview As New FRM_COM01_Preview(m_nowDocNm, gstrMyTmpDirNm & "\" & m_nowDocNm, wDeviceName(intib))
                    ' The preview gets the document that PrintData built under the current sheet
                    ' name from XlsxReport1.
                    wPreview.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                    ' With preview on, the user sees a dialog. Otherwise the document goes
                    ' straight to the printer set for this side.
                    If chkPreview.Checked = True Then
                        wPreview.ShowDialog(Me)
                    Else
                        wPreview.PrintDirect()
                    End If
                    wPreview.Dispose()
                    wPreview = Nothing

                    'ワーク更新
                    If intib = 0 Then
                        ' UpdateFl_SEIQ_FL runs only after the original pass, so printing only the
                        ' copy never calls it.
                        If UpdateFl_SEIQ_FL(wMsg) < 0 Then
                            Exit Try
                        End If
                    End If
                End If
            Next


            Exit Try

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0) ' 呼び出し元メソッドの名前取得用
            ' Same message format as the other keys: the error text, then this class and method
            ' name.
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Try

        Finally
            'プリンター前にセット
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------START
                FK01_FncToTopGamen(Me.Handle, "")
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------E N D
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            ' Runs after the default printer has been restored to gstrDefaultPrinterNm, even when
            ' the action failed before any printer was changed.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Writes the selected sides to files in a folder the user picks. The last folder is kept in
    ''' the program's ini file under this form's name.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim wMsg As String = ""
        Dim wSheetNm() As String = {C_XLS_SHEET_NM_SEI, "請求書 控"}
        Dim wPDFPath As String
        Dim wSelections() As CellRange

        Try
            '選択部分取得
            wSelections = spdBody_Sheet1.GetSelections()
            If wSelections.Length = 0 Then
                wMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            '正控はどちらかにチェックがないとエラー
            If (m_chkInsatuOn(0).Checked = False) AndAlso (m_chkInsatuOn(1).Checked = False) Then
                wMsg = "出力で「正」か「控」のどちらかをチェックONにしてください"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'デザインファイルチェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                wMsg = "デザインファイルがありません" & vbCrLf & _
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            'パスを取得
            fbd.Description = "保存先を指定してください。"  '説明文
            fbd.RootFolder = System.Environment.SpecialFolder.Desktop   'ルートフォルダ
            wPDFPath = ""
            ' When the ini value is missing or empty, the dialog opens with no preset folder. For
            ' example, a first run with no PDFPath entry leaves SelectedPath as "".
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "PDFPath", wPDFPath) = 0) And (wPDFPath <> "") Then
                'iniが取得でき、その値が空でない
                fbd.SelectedPath = wPDFPath     '初期選択するフォルダ
            Else
                fbd.SelectedPath = ""
            End If
            fbd.ShowNewFolderButton = True  '新規フォルダーボタン
            ' Cancel leaves with wMsg empty, so nothing is shown. On OK the folder is saved to the
            ' ini before data loading, so it is remembered even if later steps fail.
            If fbd.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Try
            End If
            '取得したパスを保存
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "PDFPath", fbd.SelectedPath)

            '印刷ワークデーブル⇒mFK26_SEIQを全コピー
            m_dtPrintOn = FK26.SummaryTable.Clone()
            For inti As Integer = 0 To wSelections.Length - 1
                For intj As Integer = 0 To wSelections(inti).RowCount - 1
                    Dim wrowno As Integer = wSelections(inti).Row + intj
                    m_dtPrintOn.ImportRow(FK26.SummaryTable.Rows(wrowno))
                Next
            Next
            ' Added after import, as in the other output actions, so the data and print methods
            ' can mark rows in this column.
            m_dtPrintOn.Columns.Add("Sumi", System.Type.GetType("System.Int32"))

            'エクセルの内容を作成
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中"})
            If GetData_Seiqsyo(wMsg) < 0 Then
                Exit Try
            End If

            '2021/06/21 add -s
            FK01_WriteOpeLog("PDF発行", "締切日: " & txtSimeDate.Text & _
                             ", 1行目の請求先コード: " & CStr(m_dtPrintOn.Rows(0).Item("SEQSK_CD")) & _
                             ", 指定伝票件数: " & CStr(m_dtPrintOn.Rows.Count))
            '2021/06/21 add -e

            '2021/08/11 add -s
            If Not m_dsSeq.Tables("SeqR12") Is Nothing Then
                m_dsSeq.Tables.Remove("SeqR12")
            End If
            '2021/08/11 add -e

            If GetData_R12(wMsg) < 0 Then
                Exit Try
            End If

            Try
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------START
                FK01_FncToTopGamen(Me.Handle, "")
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------E N D
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch ex As Exception

            End Try

            For intib As Integer = 0 To 1

                '処理済みフラグ初期化
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    m_dtPrintOn.Rows(i)("Sumi") = 0
                Next

                ' An unchecked side is skipped after its Sumi reset. For example, with only the
                ' copy checked, pass 0 continues and pass 1 prints.
                If (m_chkInsatuOn(0).Checked = False And intib = 0) _
                    OrElse (m_chkInsatuOn(1).Checked = False And intib = 1) Then
                    Continue For
                End If

                'シート名設定
                m_nowDocNm = wSheetNm(intib)

                '印刷実行
                If PrintData(wMsg, fbd.SelectedPath) < 0 Then
                    ' PrintData gets the chosen folder here, where the print action passes "".
                    Exit Try
                End If

                'ワーク更新
                If intib = 0 Then
                    ' As with printing, only the original pass updates the flag through
                    ' UpdateFl_SEIQ_FL.
                    If UpdateFl_SEIQ_FL(wMsg) < 0 Then
                        Exit Try
                    End If
                End If

            Next

            Exit Try

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace(0) ' 呼び出し元メソッドの名前取得用
            wMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Try

        Finally
            ' Close is called without a Nothing check. If the form was already closed, the error
            ' is caught and ignored.
            Try
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------START
                FK01_FncToTopGamen(Me.Handle, "")
                '2016/12/26 FkBase拡張 ADD ----------------------------------------------------------------E N D
                m_frmSyori.Close()
                m_frmSyori = Nothing
            Catch ex As Exception

            End Try
            ' Restores the form and cursor before any message, so the message box never opens over
            ' a disabled screen.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
