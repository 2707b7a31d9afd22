' Seeds company ZT48 with a sales slip type, two customers, one product and two sales slips of one
' line each. The first slip is cleared in full and the second is left open. xUnit builds a new
' instance for each test, so the constructor's inserts run before every test. Ins writes each row
' under the company, and Cleanup deletes all of the company's rows in the touched tables,
' including saved conditions in C15_UNYO. One test narrows the clearing state in the detail dialog
' and searches. The other saves that state under a name, reselects it and deletes it, using
' SavedRows to count what is stored.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 048 売上明細表（LU01）：詳細設定（FRM_LU01_002）で 消込 を「未消込」だけにして OK、集計（F1）に消込の残る売上伝票だけが出る。
''' 詳細設定の条件を名前を付けて保存し、条件名の選択から選び直すとその条件で集計し、削除すると運用設定（C15_UNYO、LU01）から消える。
''' 画面は Main と同じく New FRM_LU01_001 で作って表示する（表示が要る：xvfb-run）。
''' 伝区・得意先・商品・売上伝票・消込はテスト用の会社 ZT48 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU01Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT48"
    ''' <summary>最初の既定の条件名</summary>
    Private Const C_TOK As String = "得意先別売上明細表"

    Public Sub New()
        MyBase.New("LU01", C_KAI, "ZT48", "ZTPC48", "売上明細表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL", "510", "5", "売上", "売上", 1, 0)
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM", "Z48A", "得意先A", "得意A")
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM", "Z48B", "得意先B", "得意B")
        Ins("M52_HIN", "HIN_CD,HIN_NM,CNTER", "Z48H", "品Z48H", 0)
        Dim ymd As String = Date.Today.ToString("yyyyMMdd")
        ' Both slips are dated today, and each goes to a different customer, so the slip number
        ' alone tells which slip a grid row shows.
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,TOKSK_CD,DEN_YMD,TAX_PROC_FL,CNTER", 990001, 990001, "Z48A", ymd, 0, 0)
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,TOKSK_CD,DEN_YMD,TAX_PROC_FL,CNTER", 990002, 990002, "Z48B", ymd, 0, 0)
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SUR,TANKA,KIN,ZEIOFF,IKKATUZEI,ZEI,CNTER",
            990001, 1, 1, "510", "Z48H", 10D, 100D, 1000D, 1000D, 100D, 100D, 0)
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SUR,TANKA,KIN,ZEIOFF,IKKATUZEI,ZEI,CNTER",
            990002, 1, 1, "510", "Z48H", 5D, 200D, 1000D, 1000D, 100D, 100D, 0)
        ' 990001 は全額消込済、990002 は未消込
        Ins("D16_URI_KESI", "DATA_NO,MEI_SEQ,NYUKN_DATA_NO,KESI_KIN,CNTER", 990001, 1, 990101, 1100D, 0)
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
        ' Deletes by company only, so every ZT48 row in these tables is removed, whether a test or
        ' the screen wrote it.
        For Each tbl As String In New String() {"C06_DENKU", "M32_TOKSK", "M52_HIN", "D11_URI_HD", "D12_URI_BD", "D16_URI_KESI", "C16_OPERATION_LOG", "C15_UNYO"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_OnlyUnclearedFromDialog_ListsOnlyThatSlip()
        Using f As New FRM_LU01_001()
            f.Show()
            Application.DoEvents()
            ' The dialog is opened with the condition name that is currently selected on the main
            ' screen.
            Using d As New FRM_LU01_002(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                ' Unchecking the all-states box is what narrows the clearing state. OK must then
                ' close the dialog with DialogResult.OK, or the choice does not reach the search.
                Ctl(Of Ctl_ColorCheck)(d, "chkKesiAll").Checked = False
                Ctl(Of Button)(d, "btnOk").PerformClick()
                Assert.Equal(DialogResult.OK, d.DialogResult)
            End Using
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            ' 列 1 が売上No
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Trimming keeps cell padding from breaking the match with the slip number.
            Dim texts = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 1).Text.Trim()).ToList()
            Assert.Contains("990002", texts)
            Assert.DoesNotContain("990001", texts)
        End Using
    End Sub
    ''' <summary>保存条件の行の数（このプログラムの ID）</summary>
    Private Shared Function SavedRows() As Integer
        Dim ds As New DataSet
        ' Counts only keys that start with Joken, and only for this company and program.
        FK01.gcnnMain.ExecuteAdapter("SELECT UNYO_KEY FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU01' AND UNYO_KEY LIKE 'Joken%'", ds, "C15", New SqlParameter("@kai", C_KAI))
        Return ds.Tables("C15").Rows.Count
    End Function

    <Fact>
    Public Sub Dialog_SavesChoosesAndDeletesNamedCondition()
        Using f As New FRM_LU01_001()
            f.Show()
            Application.DoEvents()
            '詳細設定で 未消込 だけにして名前を付けて保存
            Using d As New FRM_LU01_002(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                Ctl(Of Ctl_ColorCheck)(d, "chkKesiAll").Checked = False
                ' Answer supplies the name ZT未消込 for both forms while the save button is clicked.
                Answer({f, d}, "ZT未消込", Sub() Ctl(Of Button)(d, "btnHozonNamae").PerformClick())
                Assert.True(SavedRows() > 0)
                Assert.True(Ctl(Of Button)(d, "btnHozonSakujo").Enabled)
            End Using

            '既定の条件（両方の伝票）に戻してから、保存した条件を選び直して集計（未消込の伝票だけ）
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Reads the sheet again on each call, because every search refills it.
            Dim slips As Func(Of List(Of String)) = Function() Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 1).Text.Trim()).ToList()
            ' The default condition shows both slips, so finding 990001 proves the narrowing was
            ' undone before the saved condition is chosen.
            Invoke(f, "JokenSelectChanged", C_TOK)
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            Assert.Contains("990001", slips())
            Invoke(f, "JokenSelectChanged", "ZT未消込")
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            Assert.Contains("990002", slips())
            Assert.DoesNotContain("990001", slips())

            '削除
            Using d As New FRM_LU01_002(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                ' An empty answer accompanies the delete click. Afterwards no saved row remains,
                ' and the dialog's combo is back on the default name.
                Answer({f, d}, "", Sub() Ctl(Of Button)(d, "btnHozonSakujo").PerformClick())
                Assert.Equal(0, SavedRows())
                Assert.Equal(C_TOK, Ctl(Of Ctl_GcColorCombo)(d, "cboJoken").SelectedItem.Text)
            End Using
        End Using
    End Sub
End Class
