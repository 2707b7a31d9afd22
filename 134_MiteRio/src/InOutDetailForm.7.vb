' Writes one totals row of the in/out detail report into the XlsxReport1 sheet at row
' m_xlsOutRowCount, then advances that counter so successive calls fill consecutive rows. Sort-key
' one and two codes and names are written only when KaiPageGoukei returns True or the caller's
' flag is set, so grouped rows read as blocks. Quantity and amount columns are filled on every
' row.
Option Explicit On
Imports AdvanceSoftware.VBReport

Partial Public Class InOutDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 明細部をレポートに設定
    ''' </summary>
    Private Function PrintRowGoukei(ByRef PI_row As DataRow, ByVal PI_PrintKey1 As Boolean, ByVal PI_PrintKey2 As Boolean) As Integer

        Dim g_Msg As String = ""
        ' -255 stays the result whenever an exception skips the assignment of 0, so the caller can
        ' tell the row failed.
        Dim RtnCode As Integer = -255

        Try
            With XlsxReport1
                Dim kaiPage As Boolean = KaiPageGoukei()
                Dim outRow As Integer = m_xlsOutRowCount
                If kaiPage Or PI_PrintKey1 Then
                    .Cell("**並べ替え１コード", 0, outRow).Value = CStr(PI_row("KEY1_CD"))
                    .Cell("**並べ替え１名称", 0, outRow).Value = CStr(PI_row("KEY1_NM"))
                Else
                    ' When the key is not repeated, a "計" name is still written, so a total row
                    ' keeps its label in the middle of a block.
                    If CStr(PI_row("KEY1_NM")) = "計" Then
                        .Cell("**並べ替え１名称", 0, outRow).Value = CStr(PI_row("KEY1_NM"))
                    End If
                End If

                If kaiPage Or PI_PrintKey2 Then
                    .Cell("**並べ替え２コード", 0, outRow).Value = CStr(PI_row("KEY2_CD"))
                    .Cell("**並べ替え２名称", 0, outRow).Value = CStr(PI_row("KEY2_NM"))
                Else
                    If CStr(PI_row("KEY2_NM")) = "計" Then
                    .Cell("**並べ替え２名称", 0, outRow).Value = CStr(PI_row("KEY2_NM"))
                    End If
                End If
                .Cell("**並べ替え３コード", 0, outRow).Value = CStr(PI_row("KEY3_CD"))
                .Cell("**並べ替え３名称", 0, outRow).Value = CStr(PI_row("KEY3_NM"))

                ' Quantities use the shared decimal display format, while amounts below use whole
                ' numbers with thousands separators.
                .Cell("**入庫数量", 0, outRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**入庫数量", 0, outRow).Value = PI_row("SUR_NYU")
                .Cell("**出庫数量", 0, outRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**出庫数量", 0, outRow).Value = PI_row("SUR_SYU")
                .Cell("**入庫金額", 0, outRow).Attr.Format = "#,##0"
                .Cell("**入庫金額", 0, outRow).Value = PI_row("TARGET_KIN_NYU")
                .Cell("**出庫金額", 0, outRow).Attr.Format = "#,##0"
                .Cell("**出庫金額", 0, outRow).Value = PI_row("TARGET_KIN_SYU")

                ' Total rows are emphasised, with quantities in bold italic and amounts in bold
                ' only. Or evaluates both name checks.
                If CStr(PI_row("KEY1_NM")) = "計" Or CStr(PI_row("KEY2_NM")) = "計" Then
                    .Cell("**入庫数量", 0, outRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold Or AdvanceSoftware.VBReport.FontStyle.Italic
                    .Cell("**入庫金額", 0, outRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    .Cell("**出庫数量", 0, outRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold Or AdvanceSoftware.VBReport.FontStyle.Italic
                    .Cell("**出庫金額", 0, outRow).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                End If
            End With

            ''# 出力行カウントアップ
            m_xlsOutRowCount += 1
            RtnCode = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and PrintRowGoukei. On this
            ' path the row counter is not advanced.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            g_Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' g_Msg is filled only in the Catch block, so a successful row shows nothing.
            If Not g_Msg = "" Then
                MessageBox.Show(g_Msg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCode

    End Function
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Every report engine error is passed to the shared judging routine together with the
        ' report object.
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
End Class
