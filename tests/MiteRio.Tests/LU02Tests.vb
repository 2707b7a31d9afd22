' Seeds company ZT28 with a receipt slip type, two customers that each name themselves as billing
' target, and two receipt slips. Slip 990281 belongs to Z28A and has lines of 1,000 and 2,000;
' slip 990282 belongs to Z28B and has one line of 500. The tests search by billing target and
' check the detail totals and the clearing-remainder summary. They also check that F1 leaves
' keyboard focus on the form, and they save, reselect and delete a named condition on the main
' screen. Ins writes every row under the company. Cleanup clears the touched tables plus C15_UNYO
' and WLU02_NYUKN_KESI, which no Ins call fills.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 028 入金明細表（LU02）：請求先を入れて集計（F1）すると、その請求先の入金明細と入金額の計が出る。
''' 画面は Main と同じく New FRM_LU02_001 で作って表示する（表示が要る：xvfb-run）。
''' 伝区・得意先・入金伝票はテスト用の会社 ZT28 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU02Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT28"

    Public Sub New()
        MyBase.New("LU02", C_KAI, "ZT28", "ZTPC28", "入金明細表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL", "610", "6", "入金", "入金", 1, 0)
        ' SEQSK_CD equals TOKSK_CD, so each customer is its own billing target, and entering Z28A
        ' selects only its receipts.
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,OYA_FL,SEQSK_CD", "Z28A", "請求先A", "請求A", 1, "Z28A")
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,OYA_FL,SEQSK_CD", "Z28B", "請求先B", "請求B", 1, "Z28B")
        Dim ymd As String = Date.Today.ToString("yyyyMMdd")
        Ins("D71_NYUKN_HD", "DATA_NO,SEQSK_CD,TOKSK_CD,DEN_YMD,DEN_NO,CNTER", 990281, "Z28A", "Z28A", ymd, 990281, 0)
        Ins("D71_NYUKN_HD", "DATA_NO,SEQSK_CD,TOKSK_CD,DEN_YMD,DEN_NO,CNTER", 990282, "Z28B", "Z28B", ymd, 990282, 0)
        ' Slip 990281 has two lines, so its receipts add up to 1,000 + 2,000 = 3,000.
        Ins("D72_NYUKN_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KIN,CNTER", 990281, 1, 1, "610", 1000D, 0)
        Ins("D72_NYUKN_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KIN,CNTER", 990281, 2, 2, "610", 2000D, 0)
        Ins("D72_NYUKN_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KIN,CNTER", 990282, 1, 1, "610", 500D, 0)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Deletes by company only. WLU02_NYUKN_KESI and C15_UNYO are cleared as well, although Ins
        ' never writes to them.
        For Each tbl As String In New String() {"C06_DENKU", "M32_TOKSK", "D71_NYUKN_HD", "D72_NYUKN_BD", "C16_OPERATION_LOG", "C15_UNYO", "WLU02_NYUKN_KESI"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_WithSeqsk_ListsItsReceiptsAndTotal()
        Using f As New FRM_LU02_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcCdBox)(f, "txtSeqskCd").Text = "Z28A"
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            ' 請求先別入金明細表：列 4 が伝票No、列 12 が入金額、最後の行が総合計
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Dim denNos = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 4).Text.Trim()).ToList()
            ' There is one grid row per detail line, so 990281 appears twice. The last-row total
            ' is 1,000 + 2,000 = 3,000, and Z28B's 500 is excluded.
            Assert.Equal(2, denNos.Where(Function(t) t = "990281").Count())
            Assert.DoesNotContain("990282", denNos)
            Assert.Equal(3000D, CDec(sh.Cells(sh.RowCount - 1, 12).Value))
        End Using
    End Sub

    ''' <summary>消込残合計表：明細２行（1,000＋2,000、消込なし）の入金の消込残は 3,000 で、行の数だけ重ならない</summary>
    <Fact>
    Public Sub Search_KesiZanGokei_CountsEachReceiptOnce()
        Using f As New FRM_LU02_001()
            f.Show()
            Application.DoEvents()
            ' The report is picked by its condition name before the billing target is entered.
            Invoke(f, "JokenSelectChanged", "消込残合計表")
            Ctl(Of Ctl_GcCdBox)(f, "txtSeqskCd").Text = "Z28A"
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            '列 6 が消込残、最後の行が総合計
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' A value of 6,000 here would mean the remainder of 3,000 had been added once for each
            ' of the slip's two detail lines.
            Assert.Equal(3000D, CDec(sh.Cells(sh.RowCount - 1, 6).Value))
        End Using
    End Sub

    ''' <summary>F1 で集計した後もキーは画面に届く（処理中画面が閉じても入力は画面に戻り、F11 エクセルが使える）</summary>
    <Fact>
    Public Sub F1Key_ScreenKeepsKeyboardForF11()
        Using f As New FRM_LU02_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcCdBox)(f, "txtSeqskCd").Focus()
            ' Focus is checked before F1 as well, so the later check shows focus was kept, not
            ' merely present by chance.
            Assert.True(f.ContainsFocus)

            ' OnKeyDown is called directly with F1. DoEvents then lets the search and any progress
            ' screen finish before the grid, F11 and focus are checked.
            Invoke(f, "OnKeyDown", New KeyEventArgs(Keys.F1))
            Application.DoEvents()
            Assert.True(Ctl(Of FpSpread)(f, "spdMain").ActiveSheet.RowCount > 0)
            Assert.True(Ctl(Of Button)(f, "btnF11").Enabled)
            Assert.True(f.ContainsFocus)
        End Using
    End Sub

    ''' <summary>保存した条件の行（C15_UNYO、LU02）の数</summary>
    Private Shared Function SavedRows() As Integer
        Dim ds As New DataSet
        ' Counts every LU02 row of the company, whatever its UNYO_KEY, unlike the Joken-only count
        ' in the sales detail test.
        FK01.gcnnMain.ExecuteAdapter("SELECT UNYO_KEY FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU02'", ds, "C15", New SqlParameter("@kai", C_KAI))
        Return ds.Tables("C15").Rows.Count
    End Function

    <Fact>
    Public Sub Screen_SavesChoosesAndDeletesNamedCondition()
        Using f As New FRM_LU02_001()
            f.Show()
            Application.DoEvents()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Dim denNos As Func(Of List(Of String)) = Function() Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 4).Text.Trim()).ToList()
            ' No saved condition exists yet, so deleting is disabled.
            Assert.False(Ctl(Of Button)(f, "btnHozonSakujo").Enabled)

            '請求先 Z28A を入れて名前を付けて保存
            Ctl(Of Ctl_GcCdBox)(f, "txtSeqskCd").Text = "Z28A"
            ' Saving happens on the main screen here, with Answer supplying the name ZT請求先A.
            Answer({f}, "ZT請求先A", Sub() Ctl(Of Button)(f, "btnHozonNamae").PerformClick())
            Assert.True(SavedRows() > 0)
            Assert.True(Ctl(Of Button)(f, "btnHozonSakujo").Enabled)

            '既定の条件（請求先なし）では両方、保存した条件を選び直すと Z28A の入金だけ
            Invoke(f, "JokenSelectChanged", "請求先別入金明細表")
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            Assert.Contains("990282", denNos())
            Invoke(f, "JokenSelectChanged", "ZT請求先A")
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            Assert.Contains("990281", denNos())
            Assert.DoesNotContain("990282", denNos())

            '削除すると行が消え、既定の条件に戻る
            Answer({f}, "", Sub() Ctl(Of Button)(f, "btnHozonSakujo").PerformClick())
            Assert.Equal(0, SavedRows())
            Assert.Equal("請求先別入金明細表", Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
        End Using
    End Sub
End Class
