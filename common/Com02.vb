' Matches a saved printer name to a printer installed on this machine, and shows a report
' component's error event to the user. Com02_CheckWanPrinter takes one snapshot of the installed
' printers and the default printer. It then runs three looser and looser name matches against that
' snapshot, and BaseName supplies the stripped form for the last pass. Com02_JudgeVBReportError
' reads its arguments through late binding, so any object with the expected members can be passed.
Option Explicit On
Option Strict Off

Imports System.Drawing.Printing

''' <summary>
''' プリンタ・帳票の共通処理
''' </summary>
Public Module Com02

    ''' <summary>
    ''' 前回使用したプリンタ（リモート接続で転送されたプリンタ名を含む）が今も使えるかを調べ、
    ''' 使える場合はこの端末でのプリンタ名を返す。使えない場合は "" を返す。
    ''' 保存されている名前はプリンタ名の先頭部分だけのこともあり、転送プリンタの名前の末尾
    ''' "(…)" はセッションごとに変わるため、完全一致、前方一致、末尾の "(…)" を除いた名前の一致の順に探す。
    ''' </summary>
    ''' <param name="PI_PrinterNm">前回使用したプリンタ名</param>
    ''' <param name="PO_DefPrinterNm">通常使うプリンタの名前（ない場合は ""）</param>
    ''' <param name="PO_DefPrinterOk">通常使うプリンタがこの端末で使えるか</param>
    Public Function Com02_CheckWanPrinter(ByVal PI_PrinterNm As String, Optional ByRef PO_DefPrinterNm As String = "", Optional ByRef PO_DefPrinterOk As Boolean = False) As String
        ' Both outputs are reset first, so the catch path and a blank saved name still leave them
        ' empty and False, unless the printer system answered.
        PO_DefPrinterNm = ""
        PO_DefPrinterOk = False
        Dim installed As New List(Of String)
        Try
            For Each p As String In PrinterSettings.InstalledPrinters
                installed.Add(p)
            Next
            Dim ps As New PrinterSettings()
            If ps.IsValid AndAlso ps.PrinterName <> "" Then
                PO_DefPrinterNm = ps.PrinterName
                PO_DefPrinterOk = installed.Exists(Function(x) String.Equals(x, ps.PrinterName, StringComparison.OrdinalIgnoreCase))
            End If
        Catch ex As Exception
            ' 印刷システムが使えない端末では、使えるプリンタなし
            Return ""
        End Try

        Dim nm As String = If(PI_PrinterNm, "").Trim
        If nm = "" Then Return ""

        ' 完全一致
        For Each p As String In installed
            ' The exact pass runs first so that a saved "PR1" returns "PR1", even when "PR10" is
            ' listed earlier and would win the prefix pass.
            If String.Equals(p, nm, StringComparison.OrdinalIgnoreCase) Then Return p
        Next
        ' 前方一致（名前の途中までしか保存されていない場合）
        For Each p As String In installed
            If p.StartsWith(nm, StringComparison.OrdinalIgnoreCase) Then Return p
        Next
        ' 末尾の "(…)" を除いた名前の一致（転送プリンタのセッション番号違い）
        Dim baseNm As String = BaseName(nm)
        If baseNm <> "" Then
            For Each p As String In installed
                ' Both sides are stripped, so saved "PR1 (2)" matches installed "PR1 (5)".
                If String.Equals(BaseName(p), baseNm, StringComparison.OrdinalIgnoreCase) Then Return p
            Next
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Removes a trailing " (…)" group from the trimmed name, e.g. "PR1 (5)" becomes "PR1". A name
    ''' that does not end in ")" comes back only trimmed.
    ''' </summary>
    Private Function BaseName(ByVal PI_Nm As String) As String
        Dim t As String = PI_Nm.Trim
        If t.EndsWith(")") Then
            Dim p As Integer = t.LastIndexOf(" (", StringComparison.Ordinal)
            If p > 0 Then Return t.Substring(0, p).Trim
        End If
        Return t
    End Function

    ''' <summary>
    ''' 帳票コンポーネント（CellReport）の Error イベントで受けたエラーを利用者に知らせる。
    ''' </summary>
    ''' <param name="PI_Report">エラーを起こした帳票コンポーネント</param>
    ''' <param name="e">Error イベントの引数（ErrorNo、ErrorMessage）</param>
    Public Sub Com02_JudgeVBReportError(ByVal PI_Report As Object, ByVal e As Object)
        If e Is Nothing Then Exit Sub
        ' ErrorNo and ErrorMessage are resolved at run time because Option Strict is Off, and an
        ' ErrorNo of 0 means there is nothing to report.
        Dim no As Integer = CInt(e.ErrorNo)
        If no = 0 Then Exit Sub
        Dim fileNm As String = ""
        Try
            ' FileName is read inside Try, so a report object without it only loses the file
            ' suffix instead of hiding the message.
            If PI_Report IsNot Nothing Then fileNm = CStr(PI_Report.FileName)
        Catch ex As Exception
            fileNm = ""
        End Try
        Dim msg As String = "帳票の作成でエラーが発生しました。" & vbCrLf & vbCrLf &
                            "エラー番号：" & CStr(no) & "（" & e.ErrorNo.ToString() & "）" & vbCrLf &
                            CStr(e.ErrorMessage)
        If fileNm <> "" Then msg &= vbCrLf & "(" & fileNm & ")"
        MessageBox.Show(msg, "帳票エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Module
