' Writes one total line of a purchase detail report into the XlsxReport1 sheet, and passes report
' engine errors to a shared handler. PrintRowGoukei reads key codes and names, quantity and amount
' from a DataRow and writes them at the shared row counter m_xlsOutRowCount. It advances that
' counter only after a successful write, so successive calls fill consecutive rows. It returns 0
' on success, or -255 after showing any exception in a message box.
Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' EXCEL行出力 - 合計行
    ''' </summary>
    ''' <param name="PI_row">データロウ</param>
    ''' <param name="PI_PrintKey1">ブレーク集計行出力キー1</param>
    ''' <param name="PI_PrintKey2">ブレーク集計行出力キー2</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function PrintRowGoukei(ByRef PI_row As DataRow, ByVal PI_PrintKey1 As Boolean, _
                                                             ByVal PI_PrintKey2 As Boolean) As Integer

        Dim sErrorMsg As String = ""
        ' Preset to failure, so any exception path returns -255.
        PrintRowGoukei = -255

        Try
            With XlsxReport1
                ' When KaiPageGoukei returns True, both key columns get their code and name,
                ' whatever the two flags are.
                Dim blPrintKey1 As Boolean = KaiPageGoukei()
                Dim e As Integer
                e = m_xlsOutRowCount

                'データエリア
                If blPrintKey1 Or PI_PrintKey1 Then '合計行
                    .Cell("**並べ替え１コード", 0, e).Value = CStr(PI_row("KEY1_CD"))
                    .Cell("**並べ替え１名称", 0, e).Value = CStr(PI_row("KEY1_NM"))
                Else
                    ' With the flag off, only the name is written, and only when it is "計"; for
                    ' example, KEY1_NM "計" fills the name cell and leaves the code cell empty.
                    If CStr(PI_row("KEY1_NM")) = "計" Then
                        .Cell("**並べ替え１名称", 0, e).Value = CStr(PI_row("KEY1_NM"))
                    End If
                End If

                If blPrintKey1 Or PI_PrintKey2 Then '合計行
                    .Cell("**並べ替え２コード", 0, e).Value = CStr(PI_row("KEY2_CD"))
                    .Cell("**並べ替え２名称", 0, e).Value = CStr(PI_row("KEY2_NM"))
                Else
                    If CStr(PI_row("KEY2_NM")) = "計" Then
                        .Cell("**並べ替え２名称", 0, e).Value = CStr(PI_row("KEY2_NM"))
                    End If
                End If

                ' The third key is written on every call.
                .Cell("**並べ替え３コード", 0, e).Value = CStr(PI_row("KEY3_CD"))
                .Cell("**並べ替え３名称", 0, e).Value = CStr(PI_row("KEY3_NM"))

                .Cell("**数量", 0, e).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**数量", 0, e).Value = PI_row("SUR")
                ' A fixed thousands-separated integer format, so 1234567 shows as 1,234,567.
                .Cell("**金額", 0, e).Attr.Format = "#,##0"
                .Cell("**金額", 0, e).Value = PI_row("TARGET_KIN")

                '計の行は太字にする
                If CStr(PI_row("KEY1_NM")) = "計" Or CStr(PI_row("KEY2_NM")) = "計" Then
                    ' Bold applies when either key name is "計".
                    .Cell("**数量", 0, e).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    .Cell("**金額", 0, e).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                End If
            End With

            ' On an exception this step is skipped, so the next call writes to the same row again.
            m_xlsOutRowCount += 1
            PrintRowGoukei = 0
        Catch ex As Exception
            Dim st As New StackTrace
            ' Frame 0 is this method, so the message names this class and function.
            Dim sf As StackFrame = st.GetFrame(0)
            sErrorMsg = ex.Message & _
                        ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & _
                        ControlChars.CrLf & _
                        sf.GetMethod.Name
        Finally
            ' The text is set only in Catch, so a message box appears only on failure.
            If sErrorMsg <> "" Then
                MessageBox.Show(sErrorMsg, _
                                "発注明細表", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Hands every report engine error event, together with the report object, to the shared
        ' judging routine.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
End Class
