' Checks InOutDetailForm against the database through its own controls: a LotNo range from the
' detail dialog, the grand-total incoming weight, and a saved-over weight range. The constructor
' seeds slip kind 710, product Z01A and two one-line slips under company ZT34, which only this
' class uses. Cleanup therefore deletes every ZT34 row from the tables it lists. Each test shows
' the form and pumps messages before it touches any control.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 134 入出庫明細表（LZ01）：詳細設定（SearchConditionDialog）で LotNo を指定して OK、集計（F1）にその入出庫伝票だけが出る。
''' 画面は Main と同じく New InOutDetailForm で作って表示する（表示が要る：xvfb-run）。
''' 総合計行の入庫重量と、詳細設定で上書き保存した重量の範囲が条件を選び直しても戻ることも見る。
''' 伝区・商品・入出庫伝票はテスト用の会社 ZT34 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LZ01Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT34"

    Public Sub New()
        MyBase.New("LZ01", C_KAI, "ZT34", "ZTPC34", "入出庫明細表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN", "710", "7", "倉庫間移動", "倉庫間移動", 1)
        Ins("M52_HIN", "HIN_CD,HIN_NM,CNTER", "Z01A", "Z入出庫品A", 0)
        Dim ymd As String = Date.Today.ToString("yyyyMMdd")
        For Each no As Integer In New Integer() {990101, 990102}
            Ins("D41_NYUSYU_HD", "DATA_NO,DEN_NO,DENKU_CD,DEN_YMD,IN_YMD,OUT_YMD,LINE_CNT,CNTER", no, no, "710", ymd, ymd, ymd, 1, 0)
            Ins("D42_NYUSYU_BD", "DATA_NO,MEI_SEQ,LINE_NO,HIN_CD,DENKU_CD,SUR,LOT_NO,CNTER", no, 1, 1, "Z01A", "710", 3D, "ZLOT" & (no - 990100), 0)
        Next
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        ' @p0 is always the company code, so KAISYA_CD is put in front of the column list. Five
        ' values give @p0 to @p5 for six columns. Values travel as parameters, while the table and
        ' column names are joined into the text.
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        ' A failed insert stops the test here, before any form is opened on partial data.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Rows are matched on the company alone. C15_UNYO, C16_OPERATION_LOG and C14_ACTIVE_PG are
        ' cleared too, although this class inserts nothing into them.
        For Each tbl As String In New String() {"C06_DENKU", "M52_HIN", "D41_NYUSYU_HD", "D42_NYUSYU_BD", "C15_UNYO", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_WithLotNoFromDialog_ListsOnlyThatSlip()
        Using f As New InOutDetailForm()
            f.Show()
            Application.DoEvents()
            ' The dialog opens on the condition selected in cboJoken. OK is pressed before the
            ' Using disposes it, so the range ZLOT1 to ZLOT1 is set before the search runs.
            Using d As New SearchConditionDialog(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                Ctl(Of TextBox)(d, "txtLotNoFr").Text = "ZLOT1"
                Ctl(Of TextBox)(d, "txtLotNoTo").Text = "ZLOT1"
                Ctl(Of Button)(d, "btnOk").PerformClick()
            End Using
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Column 0 holds the slip number. ZLOT1 exists only on 990101, so 990102 must not be
            ' listed.
            Dim texts = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 0).Text).ToList()
            Assert.Contains("990101", texts)
            Assert.DoesNotContain("990102", texts)
        End Using
    End Sub

    <Fact>
    Public Sub Search_GrandTotalRow_AddsUpIncomingWeight()
        '2伝票とも重量 2.5（伝区 710 は入庫・出庫の両方に出る）
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("UPDATE D42_NYUSYU_BD SET JUR = 2.5 WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI)))
        Using f As New InOutDetailForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            '既定の条件は2行表示で総合計あり：最後の行が総合計の下段（入庫重量）
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Row 1 of the column header holds the lower caption. First throws if no column reads
            ' 入庫重量.
            Dim col As Integer = Enumerable.Range(0, sh.ColumnCount).First(Function(c) sh.ColumnHeader.Cells(1, c).Text = "入庫重量")
            ' Both slips weigh 2.5, so the total row shows 2.5 + 2.5 = 5.
            Assert.Equal(5D, CDec(sh.Cells(sh.RowCount - 1, col).Value))
        End Using
    End Sub

    <Fact>
    Public Sub SaveOverCondition_WeightRange_ComesBackWhenChosenAgain()
        Using f As New InOutDetailForm()
            f.Show()
            Application.DoEvents()
            '利用者の条件「Z重量条件」に重量 2～3 を上書き保存し、その条件を選び直す
            Using d As New SearchConditionDialog("Z重量条件")
                d.Show()
                Application.DoEvents()
                Ctl(Of TextBox)(d, "txtJurFr").Text = "2"
                Ctl(Of TextBox)(d, "txtJurTo").Text = "3"
                Ctl(Of Button)(d, "btnHozonUwagaki").PerformClick()
            End Using
            ' The condition is selected again through JokenSelectChanged. A new dialog on the same
            ' name must then show what was saved over, not what the closed dialog held.
            Invoke(f, "JokenSelectChanged", "Z重量条件")

            Using d As New SearchConditionDialog("Z重量条件")
                Assert.Equal({"2", "3"}, {Ctl(Of TextBox)(d, "txtJurFr").Text, Ctl(Of TextBox)(d, "txtJurTo").Text})
            End Using
        End Using
    End Sub
End Class
