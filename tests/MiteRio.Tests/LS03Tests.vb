' Checks that a slip number entered in the detail-settings dialog limits the purchase detail
' search to that slip. The constructor writes a slip type, a supplier, an item and two slips to
' company ZT23 through Ins before the test runs. The test then opens the screen, confirms the
' dialog and presses search. Cleanup deletes every row of that company in each listed table,
' including the work table and C15_UNYO.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 123 仕入明細表（LS03）：詳細設定（PurchaseDetailForm2）の抜粋条件（基本情報）で仕入No を指定して OK、集計（F1）にその仕入伝票だけが出る。
''' 画面は Main と同じく New PurchaseDetailForm で作って表示する（表示が要る：xvfb-run）。
''' 伝区・仕入先・商品・仕入伝票はテスト用の会社 ZT23 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS03Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT23"

    Public Sub New()
        MyBase.New("LS03", C_KAI, "ZT23", "ZTPC23", "仕入明細表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN", "110", "1", "仕入", "仕入", 1)
        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,SIRSK_RM,SIYO_KBN", "Z03S1", "仕入先Z03S1", "Z03S1", 1)
        Ins("M52_HIN", "HIN_CD,HIN_NM,CNTER", "Z03H1", "品Z03H1", 0)
        Dim ymd As String = Date.Today.ToString("yyyyMMdd")
        ' Both slips share the same date, supplier, item and amounts, so only the slip number can
        ' separate them in the search.
        For Each no As Integer In New Integer() {990301, 990302}
            Ins("D31_SIR_HD", "DATA_NO,DEN_NO,DEN_YMD,SIRSK_CD,KEIJO_FL,GENKAKE_FL,SIR_DEN_TYPE_FL,CNTER", no, no, ymd, "Z03S1", 1, 1, 0, 0)
            Ins("D32_SIR_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SUR,TANKA,KIN,ZEIOFF,CNTER", no, 1, 1, "110", "Z03H1", 5D, 1000D, 5000D, 5000D, 0)
        Next
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        ' @p0 is bound to company ZT23 for KAISYA_CD, and the values follow as @p1, @p2 and so on
        ' in the order of PI_Cols, so the column list and the values must line up one to one.
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        ' For example, Ins("M52_HIN", "HIN_CD,HIN_NM,CNTER", ...) builds INSERT INTO M52_HIN
        ' (KAISYA_CD,HIN_CD,HIN_NM,CNTER) VALUES (@p0,@p1,@p2,@p3).
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        ' A failed insert fails the test from the constructor, before any screen opens.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C06_DENKU", "M42_SIRSK", "M52_HIN", "D31_SIR_HD", "D32_SIR_BD", "WLS03_SIR_MIKESI",
                                                "C15_UNYO", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_WithSlipNoFromDialog_ListsOnlyThatSlip()
        Using f As New PurchaseDetailForm()
            f.Show()
            Application.DoEvents()
            Using d As New PurchaseDetailForm2(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                Ctl(Of Ctl_GcColorText)(d, "txtDenNoFr").Text = "990301"
                Ctl(Of Ctl_GcColorText)(d, "txtDenNoTo").Text = "990301"
                Ctl(Of Button)(d, "btnOk").PerformClick()
                ' The dialog must report OK, which shows the entered slip range was accepted.
                Assert.Equal(DialogResult.OK, d.DialogResult)
            End Using
            ' Search is pressed after the dialog has been disposed, so the result depends on what
            ' OK passed back to the screen.
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Dim texts = (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount)
                         Select sh.Cells(r, c).Text.Trim()).ToList()
            Assert.Contains("990301", texts)
            ' 990302 differs from 990301 only in its number, so its absence shows that the
            ' slip-number range was applied.
            Assert.DoesNotContain("990302", texts)
        End Using
    End Sub
End Class
