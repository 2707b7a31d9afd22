' Writes the WorkTable rows into an Excel template page by page through the report control,
' filling either the bill columns or the receivable and payable columns according to cboSyutuType.
' SetReport drives the loop and calls SetReportHeader at the start of every page and PrintKeisen
' after each row. Progress and cancel go through the progress form passed in, and the page and
' report are ended in Finally whichever way the loop stops.
Imports AdvanceSoftware.VBReport

Partial Public Class CreditControlTableForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' レポートコントロールにデータをセット（テンプレート m_ExcelTemplateNm の MyOutputName シートへ出力）
    ''' </summary>
    ''' <param name="frmCom09_001">進捗表示幕</param>
    ''' <param name="ds">与信管理表データ（WorkTable）</param>
    ''' <param name="sheetId">出力したページ数</param>
    ''' <returns>True;成功　False;失敗</returns>
    Private Function SetReport(ByRef frmCom09_001 As FRM_COM09_001, ByVal ds As DataSet, ByRef sheetId As Integer) As Boolean

        Dim dt As DataTable = ds.Tables("WorkTable")
        ' Rows per page run from the template's first detail row to its last, inclusive; for
        ' example, a start row of 5 and a last row of 44 give 40 rows.
        Dim pageRows As Integer = LU52_Const.CINT_PAGE_ROW - LU52_Const.CINT_PAGE_START_ROW + 1
        Dim nRow As Integer = 0

        Try
            With XlsxReport1
                '印刷時テンプレートのパスの設定
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                '帳票出力開始
                .Report.Start(ReportMode.Speed, "与信管理表")
                .Report.File()

                .Page.Start(MyOutputName, "1")
                .Page.Repeat(1, LU52_Const.CINT_PAGE_ROW)
                SetReportHeader()
                sheetId = 1

                For i As Integer = 0 To dt.Rows.Count - 1
                    '改ページ
                    If nRow = pageRows Then
                        .Page.Next(True)
                        .Page.Repeat(1, LU52_Const.CINT_PAGE_ROW)
                        SetReportHeader()
                        sheetId += 1
                        nRow = 0
                    End If

                    Dim dr As DataRow = dt.Rows(i)
                    ' nRow is the row offset inside the current page's detail area and goes back
                    ' to 0 on each new page.
                    .Cell("**得意先コード", 0, nRow).Value = dr.Item("SEQSK_CD")
                    .Cell("**得意先略名", 0, nRow).Value = dr.Item("TOKSK_RM")

                    If Me.cboSyutuType.SelectedIndex = 0 Then
                        '手形管理
                        For m As Integer = 0 To 6
                            .Cell("**受手", m, nRow).Attr.Format = "#,##0"
                            .Cell("**受手", m, nRow).Value = dr.Item("UKETE_" & m)
                        Next
                        .Cell("**受手以降", 0, nRow).Attr.Format = "#,##0"
                        .Cell("**受手以降", 0, nRow).Value = dr.Item("UKETE_AFTER")
                        .Cell("**受手合計", 0, nRow).Attr.Format = "#,##0"
                        .Cell("**受手合計", 0, nRow).Value = dr.Item("UKETE_KIN")
                    Else
                        '債権債務管理
                        .Cell("**得意先区分1", 0, nRow).Value = dr.Item("TOKSK_KBN1")
                        .Cell("**与信限度額T", 0, nRow).Attr.Format = "#,##0"
                        .Cell("**与信限度額T", 0, nRow).Value = dr.Item("YSN_T_GAK")
                        .Cell("**与信日付T", 0, nRow).Value = dr.Item("YSN_T_DAY")
                        .Cell("**与信限度額R", 0, nRow).Attr.Format = "#,##0"
                        .Cell("**与信限度額R", 0, nRow).Value = dr.Item("YSN_R_GAK")
                        .Cell("**与信日付R", 0, nRow).Value = dr.Item("YSN_R_DAY")
                        .Cell("**売掛金", 0, nRow).Attr.Format = "#,##0"
                        .Cell("**売掛金", 0, nRow).Value = dr.Item("URIKAKE_KIN")
                        .Cell("**受取手形", 0, nRow).Attr.Format = "#,##0"
                        .Cell("**受取手形", 0, nRow).Value = dr.Item("UKETE_KIN")
                        .Cell("**前受金", 0, nRow).Attr.Format = "#,##0"
                        .Cell("**前受金", 0, nRow).Value = dr.Item("MAEUKE_KIN")
                        .Cell("**買掛金", 0, nRow).Attr.Format = "#,##0"
                        .Cell("**買掛金", 0, nRow).Value = dr.Item("KAIKAKE_KIN")
                        .Cell("**支払手形", 0, nRow).Attr.Format = "#,##0"
                        .Cell("**支払手形", 0, nRow).Value = dr.Item("SITE_KIN")
                    End If

                    '区切り線
                    If PrintKeisen(nRow) <> 0 Then
                        Return False
                    End If
                    nRow += 1

                    '進捗表示
                    frmCom09_001.ShowProgress(1, i + 1, dt.Rows.Count)
                    ' DoEvents lets the progress form repaint and register a cancel click while
                    ' the loop runs.
                    Application.DoEvents()
                    If frmCom09_001.CancelClicked Then
                        MessageBox.Show(LU52_Const.ERROR_STOP_OUTPUT, LU52_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                Next
            End With

            Return True

        Catch ex As Exception
            ' Frame 1 is the method that called SetReport, and that frame is passed to the shared
            ' handler.
            MDL_LU52_Main.SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
            Return False
        Finally
            ' Runs on success, failure and cancel alike, so the page and report are closed on
            ' every path.
            XlsxReport1.Page.End()
            XlsxReport1.Report.End()
        End Try

    End Function

    ''' <summary>
    ''' ページ見出しの出力
    ''' </summary>
    Private Sub SetReportHeader()
        With XlsxReport1
            .Cell("**会社略名").Value = FK01.gstrKaiRyk
            ' The invariant culture keeps the slash separators whatever the machine's date
            ' settings are.
            .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            .Cell("**条件").Value = Me.cboSyutuType.Text & "  伝票日付: " & Me.txtDenDay.Text & "以前  手形期日: " & Me.txtTegDay.Text & "以降"
            If Me.cboSyutuType.SelectedIndex = 0 Then
                ' Only the bill layout has month titles, written in row 0 of the seven 受手月 cells.
                For m As Integer = 0 To 6
                    .Cell("**受手月", m, 0).Value = mstrUketeTitle(m)
                Next
            End If
        End With
    End Sub

End Class
