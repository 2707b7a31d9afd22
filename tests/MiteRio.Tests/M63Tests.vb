' Seeds two customers and their opening balances for company 0001, then drives the billing-balance
' screen FRM_M63_001 and its import form FRM_M63_003 the way a user would. The constructor inserts
' the rows through Ins, and Cleanup removes everything with the ZQ63 prefix along with the ZT
' operator rows. Each display test fills the code range, clicks the display button and lets
' WaitIdle pump messages until both background workers finish. The spread is then read, or the
' returned messages are checked. The import test runs two files in order and reads the stored
' balance back from the database.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 144 請求先残高登録（M63）：請求先の範囲で表示（F1）すると、請求先である得意先の開始残高だけが出る。範囲の逆転は拒む。
''' 画面は Main と同じく New FRM_M63_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001・担当者 9999（全権限）で、得意先はコード ZQ63 で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M63Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M63", C_KAI)
        ' ZQ63A は自身が請求先、ZQ63B は ZQ63A に請求する得意先
        For Each t As Object() In New Object()() {New Object() {"ZQ63A", 5000D}, New Object() {"ZQ63B", 700D}}
            ' Both customers get SEQSK_CD "ZQ63A", so only ZQ63A is its own billing party; ZQ63B's
            ' 700 balance row exists yet must stay out of the listing.
            Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,SEQSK_CD,SIYO_KBN,OYA_FL,CNTER,TRK_YMD,MNT_YMD", t(0), "得意先" & CStr(t(0)), t(0), "ZQ63A", 1, 1, 0, Date.Now, Date.Now)
            Ins("M63_SEQSK_ZAN", "SEQSK_CD,ST_URZN_YMD,ST_URZN_KIN,CNTER,TRK_YMD,MNT_YMD", t(0), "20261130", t(1), 0, Date.Now, Date.Now)
        Next
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        ' Only the values travel as SqlParameters; the table and column names are joined straight
        ' into the statement text.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                     String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Deleting by prefix also removes rows left behind by an earlier run that stopped before
        ' cleanup.
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZQ63%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZQ63%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' ZT-prefixed operator rows in the operation log and active-program tables are cleared
            ' for the same company.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' The two workers are read through non-public instance properties; if either name is
        ' absent, GetProperty returns Nothing and the call throws.
        Dim busy = Function(PI_Name As String) CType(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' The loop ends when the form is enabled and both workers are idle, or after 30 seconds
        ' without failing; a timeout shows up only in the assertions that follow.
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse busy("bgWorkerKousin") OrElse busy("bgWorkerHyoji")) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    <Fact>
    Public Sub Hyoji_ListsTheBillingPartiesBalances()
        Using f As New FRM_M63_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSeqskCdFrom").Text = "ZQ63A"
            Ctl(Of Control)(f, "txtSeqskCdTo").Text = "ZQ63B"
            ' An empty result from WithMessages is required, so any message raised during the
            ' display fails the test.
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnHyoji").PerformClick(), Sub(texts) WaitIdle(f)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            ' Rows with a blank code are skipped, so trailing empty rows of the sheet do not
            ' count.
            Dim rows = Enumerable.Range(0, sh.RowCount).Where(Function(r) sh.Cells(r, FRM_M63_001.enmCol.Cd).Text.Trim <> "").ToArray
            ' Amounts are formatted with "0", so 5000 compares as "5000" whatever decimals the
            ' cell holds.
            Assert.Equal({"ZQ63A:5000"}, rows.Select(Function(r) sh.Cells(r, FRM_M63_001.enmCol.Cd).Text.Trim & ":" & CDec(sh.Cells(r, FRM_M63_001.enmCol.StUrznKin).Value).ToString("0")).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Hyoji_ReversedRange_IsRefused()
        Using f As New FRM_M63_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSeqskCdFrom").Text = "ZQ63B"
            ' From is greater than To ("ZQ63B" > "ZQ63A"), which is the reversed case the screen
            ' must reject.
            Ctl(Of Control)(f, "txtSeqskCdTo").Text = "ZQ63A"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnHyoji").PerformClick(), Sub(texts) WaitIdle(f))
            Assert.Contains("請求先の範囲指定が不正です", msgs)
        End Using
    End Sub

    <Fact>
    Public Sub Import_AfterAFileWithNoRows_WritesTheNextFile()
        ' 見出し行だけのファイル（0 行）を取り込んだあと、次のファイルの請求残高が書かれる
        Dim files As String() = {IO.Path.GetTempFileName(), IO.Path.GetTempFileName()}
        ' Both files are written in Shift_JIS with tab separators and CRLF endings.
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        IO.File.WriteAllText(files(0), "請求先コード" & vbTab & "請求残高日" & vbTab & "請求残高" & vbCrLf, sjis)
        IO.File.WriteAllText(files(1), "ZQ63A" & vbTab & "20261130" & vbTab & "1234" & vbCrLf, sjis)
        Using f As New FRM_M63_001()
            For Each file As String In files
                Using imp As New FRM_M63_003()
                    imp.Show()
                    Application.DoEvents()
                    Ctl(Of Control)(imp, "txtFilePath").Text = file
                    ' The box is ticked only for the header-only first file; the second file's
                    ' single line is imported with it unticked.
                    Ctl(Of CheckBox)(imp, "chkFrom2").Checked = (file = files(0))
                    Ctl(Of RadioButton)(imp, "radZanSeiq").Checked = True
                    ' The OK handler is invoked directly and its messages are not checked; only
                    ' the stored amount below decides the result.
                    WithMessages(imp, Sub() Invoke(imp, "btnOK_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
                End Using
            Next
        End Using
        ' The temp files are deleted after both forms are disposed, so no import still holds them.
        Array.ForEach(files, AddressOf IO.File.Delete)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT ST_SEZN_KIN FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZQ63A'", ds, "M63", New SqlParameter("@kai", C_KAI))
        ' 1234 can come only from the second file, because the seeded row has no value set in
        ' ST_SEZN_KIN.
        Assert.Equal(1234D, CDec(ds.Tables("M63").Rows(0)("ST_SEZN_KIN")))
    End Sub
End Class
