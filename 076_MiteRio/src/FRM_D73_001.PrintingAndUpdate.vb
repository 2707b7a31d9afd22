' Builds a spreadsheet report of the imported transfer-payment rows held in MDL_D73_001.m_dtFB,
' and runs the database update on a background worker, reporting the registered slip numbers when
' it finishes. PrintData filters the rows by the output radio buttons, then opens the template.
' For each row it writes one detail block, calls MakeNewPage whenever the page is full and calls
' PrintKeisen to box the block. Both of those depend on m_xlsOutRowCount still holding the current
' block's offset, so the offset is only advanced after they run. MakeNewPage copies lblFuriInfo,
' the totals text built by RefreshTotal, into every page header.
Option Strict On

Imports MiteRio.FKDef

Partial Public Class FRM_D73_001
    Inherits MiteRio.FRM_COM01_001

    'Excelシートデザイン定数群
    '前納明細Part①

    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim WW_ERR_MES As String = ""
        Dim i_RtnCD As Integer
        ' Stays -255 for an empty selection, a cancel, a border failure or an exception; only a
        ' completed loop sets 0.
        PrintData = -255

        Try
            Dim WW_allcnt As Integer

            ' Clone copies only the schema, so the filters below decide which rows are added, and
            ' ImportRow keeps each row's values.
            Dim WW_dt As DataTable = MDL_D73_001.m_dtFB.Clone '出力対象データ集まる

            '出力対象データを得る
            If radPrint_All.Checked Then    '全印刷
                For i As Integer = 0 To MDL_D73_001.m_dtFB.Rows.Count - 1
                    WW_dt.ImportRow(MDL_D73_001.m_dtFB.Rows(i))
                Next
            ElseIf radPrint_On.Checked Then '対象のみ
                For i As Integer = 0 To MDL_D73_001.m_dtFB.Rows.Count - 1
                    ' A TAISYO_FL of 1 marks a row as selected; a DBNull value makes CInt throw,
                    ' which the Catch turns into a message.
                    If CInt(MDL_D73_001.m_dtFB.Rows(i)("TAISYO_FL")) = 1 Then
                        WW_dt.ImportRow(MDL_D73_001.m_dtFB.Rows(i))
                    End If
                Next
            Else
                ' Reached when neither All nor On is checked, so only rows flagged 0 are kept; a
                ' row with any other flag value appears only under All.
                For i As Integer = 0 To MDL_D73_001.m_dtFB.Rows.Count - 1
                    If CInt(MDL_D73_001.m_dtFB.Rows(i)("TAISYO_FL")) = 0 Then
                        WW_dt.ImportRow(MDL_D73_001.m_dtFB.Rows(i))
                    End If
                Next
            End If

            ' Exit Try still runs the Finally, which shows this message and leaves the result at
            ' -255.
            If WW_dt.Rows.Count = 0 Then
                WW_ERR_MES = "出力対象のデータがありません"
                Exit Try
            End If

            With XlsxReport1
                '進捗バー：全件数
                MDL_D73_Main.m_frmSyori.SetBarValue(WW_dt.Rows.Count, 0, 0)
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                '開始
                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), "FB入金インポート")
                .Report.File()
                'シート
                Dim WW_PageNo As Integer = 1
                ' The first page header is built from the first row before the loop, so the loop
                ' only pages on later rows.
                MakeNewPage(WW_PageNo, WW_dt.Rows(0))
                '顧客毎で件数制御
                m_xlsOutRowCount = 0        'Excel出力行数（改ページの際はゼロクリア）

                'ログ
                FK01_WriteOpeLog("プレビュー",
                                 "1行目の請求先コード: " & CStr(WW_dt.Rows(0)("TOKSK_CD")).Trim() &
                                 ", 指定件数: " & WW_dt.Rows.Count)

                '顧客単位で改ページ継続
                For i As Integer = 0 To WW_dt.Rows.Count - 1
                    ' Row offset inside the current page, passed to each Cell call so the template
                    ' line is shifted down by this many rows.
                    WW_allcnt = m_xlsOutRowCount

                    '改ページ処理 
                    If i <> 0 AndAlso WW_allcnt >= m_Design_MeiCnt Then
                        '改ページ(１ペ－ジの明細数以上あった場合)
                        WW_PageNo = WW_PageNo + 1
                        ' Example: with m_Design_Rows 2 and m_Design_MeiCnt 20, rows 0 to 9 use
                        ' offsets 0, 2, … 18, and the 11th row sees 20 and opens page 2 at offset
                        ' 0. The i check stops an extra page before the first row when the limit
                        ' is 0.
                        MakeNewPage(WW_PageNo, WW_dt.Rows(i))
                        WW_allcnt = 0
                        'プリントポジションもゼロへ
                        m_xlsOutRowCount = 0
                        WW_allcnt = m_xlsOutRowCount
                    End If

                    '明細行 Part1
                    .Cell("**請求先ｺｰﾄﾞ", 0, WW_allcnt).Value = CStr(WW_dt.Rows(i)("TOKSK_CD")).Trim()
                    ' Each "**" name addresses the template cell carrying that marker, shifted by
                    ' WW_allcnt rows.
                    .Cell("**請求先名", 0, WW_allcnt).Value = CStr(WW_dt.Rows(i)("TOKSK_NM")).Trim()
                    ' Selected rows get a circle mark; all others stay blank.
                    .Cell("**対象", 0, WW_allcnt).Value = If(CInt(WW_dt.Rows(i)("TAISYO_FL")) = 1, "○", "")
                    .Cell("**振込日", 0, WW_allcnt).Value = Com06_DayFmt(CStr(WW_dt.Rows(i)("FURI_YMD")).Trim())
                    ' The number format is set before the value on each amount cell, so amounts
                    ' show with thousands separators.
                    .Cell("**振込額", 0, WW_allcnt).Attr.Format = "#,##0"
                    .Cell("**振込額", 0, WW_allcnt).Value = CDec(WW_dt.Rows(i)("FURI_KIN"))
                    .Cell("**要回収額", 0, WW_allcnt).Attr.Format = "#,##0"
                    .Cell("**要回収額", 0, WW_allcnt).Value = CDec(WW_dt.Rows(i)("KAISYU_KIN"))
                    .Cell("**差額", 0, WW_allcnt).Attr.Format = "#,##0"
                    .Cell("**差額", 0, WW_allcnt).Value = CDec(WW_dt.Rows(i)("SA_KIN"))
                    .Cell("**振込依頼人名", 0, WW_allcnt).Value = CStr(WW_dt.Rows(i)("IRAININ_NM")).Trim()
                    .Cell("**備考", 0, WW_allcnt).Value = CStr(WW_dt.Rows(i)("BIKOU")).Trim()

                    '任意：入金手数料自動采番
                    If gunyFB_NYUKIN_TESURYO_AUTO = genmKyokaKbn.Ari Then
                        ' Fee, discount and total columns are filled only when automatic fees are
                        ' enabled; otherwise those template cells are left untouched.
                        .Cell("**振込料", 0, WW_allcnt).Attr.Format = "#,##0"
                        .Cell("**振込料", 0, WW_allcnt).Value = CDec(WW_dt.Rows(i)("TESU_KIN"))
                        .Cell("**値引額", 0, WW_allcnt).Attr.Format = "#,##0"
                        .Cell("**値引額", 0, WW_allcnt).Value = CDec(WW_dt.Rows(i)("NEBI_KIN"))
                        .Cell("**入金合計", 0, WW_allcnt).Attr.Format = "#,##0"
                        .Cell("**入金合計", 0, WW_allcnt).Value = CDec(WW_dt.Rows(i)("NYU_TOTAL_KIN"))
                    End If

                    '任意：FB中口座から候補検索
                    If gunyFB_NYUKIN_SEARCH_SEQSK = genmFbNyukinSearch.koza Then
                        ' Bank and branch columns are filled only when candidates are searched by
                        ' account.
                        .Cell("**銀行ｺｰﾄﾞ", 0, WW_allcnt).Value = CStr(WW_dt.Rows(i)("BANK_CD")).Trim()
                        .Cell("**銀行名", 0, WW_allcnt).Value = CStr(WW_dt.Rows(i)("BANK_KM")).Trim()
                        .Cell("**支店ｺｰﾄﾞ", 0, WW_allcnt).Value = CStr(WW_dt.Rows(i)("SITEN_CD")).Trim()
                        .Cell("**支店名", 0, WW_allcnt).Value = CStr(WW_dt.Rows(i)("SITEN_KM")).Trim()
                        ' KOZA_SYU_FL 1 prefixes the account number with "当 "; every other value
                        ' prefixes it with "普 ".
                        .Cell("**口座番号", 0, WW_allcnt).Value = If(CInt(WW_dt.Rows(i)("KOZA_SYU_FL")) = 1, "当 ", "普 ") & CStr(WW_dt.Rows(i)("KOZA_NO")).Trim
                    End If

                    '罫線を描く
                    i_RtnCD = PrintKeisen()
                    ' PrintKeisen has already shown its own message; the jump keeps the result at
                    ' -255 and the Finally still closes the report.
                    If i_RtnCD < 0 Then GoTo PrintData_End

                    'インクリメント
                    m_xlsOutRowCount += m_Design_Rows

                    MDL_D73_Main.m_frmSyori.CountUp(0)
                    ' DoEvents lets the progress form handle a click on its cancel button before
                    ' the flag is read.
                    Application.DoEvents()
                    If MDL_D73_Main.m_frmSyori.CancelClicked Then
                        WW_ERR_MES = "処理を中止しました。"
                        ' A cancel leaves the result at -255 after the Finally closes the pages
                        ' written so far.
                        GoTo PrintData_End
                    End If

                Next

                .Page.End()
                .Report.End()
            End With

            PrintData = 0
            Exit Function

        Catch ex As Exception
            ' Frame 0 is this method, so the message names its class and method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            ' The Finally closes the page and report in every outcome, including after the normal
            ' close above, and anything those calls throw is discarded.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

PrintData_End:

    End Function
    ''' <summary>
    ''' Starts a page and fills its fixed header, returning True on success. Page 1 opens the
    ''' template sheet with Page.Start, and each later page continues with Page.Next.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow) As Boolean
        Dim WW_ERR_MES As String = ""
        MakeNewPage = False
        Try
            With XlsxReport1
                If PI_PageNo = 1 Then
                    '改シート定義行
                    .Page.Start(m_Design_ShtNm, "1")
                Else
                    '改シート定義行
                    .Page.Next(True)
                End If
                .Page.Repeat(1, m_Design_PageRow)     '印字行見出し

                'ヘッダー部(固定項目のみ)
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                ' The invariant culture keeps the "/" separators regardless of the machine's
                ' locale.
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                '出力行選択の表示
                Select Case True
                    Case radPrint_On.Checked
                        .Cell("**出力選択", 0, 0).Value = "出力：対象のみ"
                    Case radPrint_Off.Checked
                        .Cell("**出力選択", 0, 0).Value = "出力：対象外のみ"
                    Case Else
                        .Cell("**出力選択", 0, 0).Value = "出力：全て"
                End Select

                ' Shows whatever totals RefreshTotal last wrote, so the header reflects the grid
                ' at the time of printing.
                .Cell("**件数など", 0, 0).Value = lblFuriInfo.Text

            End With

            MakeNewPage = True
            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting DialogResult closes the form when it is shown modally, ending the screen
                ' after a header failure.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Function

    ''' <summary>
    ''' Draws borders around the detail block at the current m_xlsOutRowCount offset, so it must run
    ''' before PrintData advances that offset. Returns 0, or -255 after showing an error.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim WW_ERR_MES As String = ""
        PrintKeisen = -255

        Try

            With XlsxReport1

                '罫線の設定を行ったレンジの作成
                Dim WW_LineStyle As AdvanceSoftware.VBReport.BorderStyle = CType(&H7000000, AdvanceSoftware.VBReport.BorderStyle)
                Dim WW_Left As Integer = 1
                ' Example: StartRow 5, offset 4, Rows 2 and Cols 10 give Top 8, Bottom 9, Left 1
                ' and Right 10.
                Dim WW_Top As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim WW_Right As Integer = WW_Left + m_Design_Cols - 1
                Dim WW_Bottom As Integer = WW_Top + (m_Design_Rows - 1)

                ' A right line on every cell of the block draws the column dividers; the calls
                ' below then draw the outer edges.
                .Pos(WW_Left, WW_Top, WW_Right, WW_Bottom).Attr.LineRight(WW_LineStyle, CType(&H70000008, AdvanceSoftware.VBReport.xlColor))

                .Pos(WW_Left, WW_Top, WW_Right, WW_Top).Attr.LineTop(WW_LineStyle, CType(&H70000008, AdvanceSoftware.VBReport.xlColor))

                .Pos(WW_Left, WW_Bottom, WW_Right, WW_Bottom).Attr.LineBottom(WW_LineStyle, CType(&H70000008, AdvanceSoftware.VBReport.xlColor))

                .Pos(WW_Left, WW_Top, WW_Left, WW_Bottom).Attr.LineLeft(WW_LineStyle, CType(&H70000008, AdvanceSoftware.VBReport.xlColor))

                .Pos(WW_Right, WW_Top, WW_Right, WW_Bottom).Attr.LineRight(WW_LineStyle, CType(&H70000008, AdvanceSoftware.VBReport.xlColor))

            End With


            PrintKeisen = 0
            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Every report-engine error is passed to the shared VBReport error handler.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Returns 0 without reading any setting.
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim WW_ERR_MES As String = ""
        ReadIni = -255

        Try

            ReadIni = 0
            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns 0 without writing any setting.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim WW_ERR_MES As String = ""
        WriteIni = -255

        Try

            WriteIni = 0
            Exit Function

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs the update off the UI thread; RunWorkerCompleted reads the -255 or 0 placed in
    ''' e.Result.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim WW_ERR_MES As String = ""
        Try
            e.Result = -255

            '----DB更新
            Dim i_RtnCD As Integer = MDL_D73_001.FncKousin(WW_ERR_MES)
            ' A negative return from FncKousin leaves e.Result at -255.
            If i_RtnCD < 0 Then
                Exit Sub
            End If
            e.Result = 0

            Exit Sub
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs after DoWork. On -255 it calls FK01_FncToTopGamenEx; otherwise it resets the screen and
    ''' reports the slips in m_NykHdList.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim WW_ERR_MES As String = ""
        Try
            If CInt(e.Result) = -255 Then
                FK01_FncToTopGamenEx(Me.Handle, WW_ERR_MES)
            Else
                '----Excel帳票に画面異動
                SubChangeMode(MyMode.Init)
                If MDL_D73_001.m_NykHdList.Count = 0 Then
                    MessageBox.Show("登録した入金伝票はありません", "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' Example: three slips report the count 3 and the DEN_NO of the first and last
                    ' list entries.
                    MessageBox.Show(MDL_D73_001.m_NykHdList.Count & "枚の入金伝票を登録しました。" & vbCrLf &
                                    "入金伝票Noは" & MDL_D73_001.m_NykHdList(0).DEN_NO & "～" & MDL_D73_001.m_NykHdList(MDL_D73_001.m_NykHdList.Count - 1).DEN_NO & "です",
                                    "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

            Exit Sub
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            ' The form, cursor and animation are restored whatever the outcome.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Uses a file dialog as a folder picker. CheckFileExists off and a placeholder file name let
    ''' the user confirm inside a folder, and only that folder's path is kept.
    ''' </summary>
    Private Sub btnSansyo_OutputDir_Click(sender As Object, e As EventArgs) Handles btnSansyo_BankFileDir.Click
        Dim WW_ERR_MES As String = ""
        Dim ofd As OpenFileDialog

        '出力先フォルダの参照ボタンを押下時、フォルダ選択ダイアログを表示する 
        Try

            ofd = New OpenFileDialog
            ofd.Filter = "Folder|."
            ofd.Title = "銀行ファイルを置いているフォルダを指定してください"
            ofd.CheckFileExists = False
            ofd.FileName = "ファイル名は指定不要です"

            If txtBankFileDir.Text.Trim() <> "" Then
                ofd.InitialDirectory = txtBankFileDir.Text.Trim()
            Else
                ofd.InitialDirectory =
                    System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            End If

            If ofd.ShowDialog() = DialogResult.OK Then
                ' GetDirectoryName strips the placeholder name and leaves the chosen folder.
                txtBankFileDir.Text = IO.Path.GetDirectoryName(ofd.FileName)
            Else
                Exit Sub
            End If
            ' Saved to the program's ini file under this form's name only when the dialog returns
            ' OK.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "BankFileDir", txtBankFileDir.Text)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name

        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Totals every grid row into all, selected and unselected counts and amounts, and writes them
    ''' to lblFuriInfo. MakeNewPage later prints that label on every page.
    ''' </summary>
    Private Sub RefreshTotal()
        Dim WW_ERR_MES As String = ""
        Try
            Dim TotalFuri As Decimal = 0              ' 振込額(そのまま）
            Dim TotalFuri_Selected As Decimal = 0     ' 振込額(対象）
            Dim TotalFuri_UnSelected As Decimal = 0   ' 振込額(対象外）
            Dim TotalCnt As Decimal = 0               ' 素データ件数
            Dim TotalCnt_Selected As Decimal = 0      ' 対象件数
            Dim TotalCnt_UnSelected As Decimal = 0    ' 対象外件数

            With spd1_Sheet1
                '全体合計を集計
                For i As Integer = 0 To .RowCount - 1

                    TotalFuri += CDec(.Cells(i, ColIdx1.FURI_KIN).Value)
                    TotalCnt += 1
                    ' Example: rows of 1,000 yen selected and 500 yen unselected give 2 in total
                    ' for 1,500, 1 selected for 1,000 and 1 unselected for 500.
                    If Not CBool(.Cells(i, ColIdx1.TAISYO_FL).Value) Then
                        TotalFuri_UnSelected += CDec(.Cells(i, ColIdx1.FURI_KIN).Value)
                        TotalCnt_UnSelected += 1
                    Else
                        TotalFuri_Selected += CDec(.Cells(i, ColIdx1.FURI_KIN).Value)
                        TotalCnt_Selected += 1
                    End If

                Next
            End With

            lblFuriInfo.Text = "振込入金　" & TotalCnt.ToString("#,##0件") & "、" &
                               "振込額　" & TotalFuri.ToString("#,##0円") & "（" &
                               "対象　" & TotalCnt_Selected.ToString("#,##0件") & " " & TotalFuri_Selected.ToString("#,##0円") & "、" &
                               "対象外　" & TotalCnt_UnSelected.ToString("#,##0件") & " " & TotalFuri_UnSelected.ToString("#,##0円") & "）"

            Exit Sub
        Catch ex As Exception
            ' A failure here switches the screen to its initialisation-error mode before the
            ' message is shown.
            Call SubChangeMode(MyMode.InitErr)
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Form components are released only on an explicit dispose; the base class is always
        ' called.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
