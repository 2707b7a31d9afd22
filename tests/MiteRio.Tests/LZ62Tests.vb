' Checks that the production detail list shows only the production slip picked in the
' completed-goods lot dialog, whether it is picked by lot number or by a slip number range. The
' constructor seeds company ZT38 with one slip category, three items and two production headers,
' each header with one body line. The headers are lots ZLOTA and ZLOTC. Cleanup deletes every row
' of that company from those tables and from the log tables. Each test opens the form, confirms
' the dialog with a filter, presses search, and reads the first spreadsheet column.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 138 生産明細表（LZ62）：詳細設定（CompletedGoodsLotForm）で完成品ロットNoを指定して OK、集計（F1）にその生産伝票だけが出る。
''' 画面は Main と同じく New ProductionDetailForm で作って表示する（表示が要る：xvfb-run）。
''' 伝区・商品・生産伝票はテスト用の会社 ZT38 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LZ62Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT38"

    Public Sub New()
        MyBase.New("LZ62", C_KAI, "ZT38", "ZTPC38", "生産明細表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN", "A10", "A", "生産", "生産", 1)
        For Each cd As String In New String() {"Z62A", "Z62B", "Z62C"}
            Ins("M52_HIN", "HIN_CD,HIN_NM,CNTER", cd, "品" & cd, 0)
        Next
        ' The same eight-digit day fills the slip, start and end dates of both headers, so only
        ' the lot or slip number tells them apart.
        Dim ymd As String = Date.Today.ToString("yyyyMMdd")
        ' DATA_NO and DEN_NO start equal; the slip-number test rewrites DEN_NO so the two can be
        ' told apart.
        Ins("D61_PRD_HD", "DATA_NO,DEN_NO,KANSEIHIN_CD,DEN_YMD,START_YMD,END_YMD,SUR,LOT_NO,CNTER", 990001, 990001, "Z62A", ymd, ymd, ymd, 10D, "ZLOTA", 0)
        Ins("D61_PRD_HD", "DATA_NO,DEN_NO,KANSEIHIN_CD,DEN_YMD,START_YMD,END_YMD,SUR,LOT_NO,CNTER", 990002, 990002, "Z62C", ymd, ymd, ymd, 20D, "ZLOTC", 0)
        For Each no As Integer In New Integer() {990001, 990002}
            ' Both slips get one identical body line of item Z62B, so a filter can only separate
            ' them through header fields.
            Ins("D62_PRD_BD", "DATA_NO,MEI_SEQ,LINE_NO,HIN_CD,DENKU_CD,SUR,CNTER", no, 1, 1, "Z62B", "A10", 5D, 0)
        Next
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
        For Each tbl As String In New String() {"C06_DENKU", "M52_HIN", "D61_PRD_HD", "D62_PRD_BD", "C15_UNYO", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_WithLotNoFromDialog_ListsOnlyThatSlip()
        Using f As New ProductionDetailForm()
            f.Show()
            Application.DoEvents()
            ' The dialog is built with the text of the list form's selected condition item.
            Using d As New CompletedGoodsLotForm(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                Ctl(Of Ctl_GcColorText)(d, "txtLotNo").Text = "ZLOTA"
                Ctl(Of Button)(d, "btnOk").PerformClick()
                ' Proves the dialog accepted the input; a rejected entry would leave another
                ' result.
                Assert.Equal(DialogResult.OK, d.DialogResult)
            End Using
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Trimmed text of column 0 for every row; the seeded data number must appear there.
            Dim texts = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 0).Text.Trim()).ToList()
            Assert.Contains("990001", texts)
            Assert.DoesNotContain("990002", texts)
        End Using
    End Sub

    ''' <summary>伝票No の範囲（DATA_NO とは別の DEN_NO）を指定して OK、集計（F1）にその生産伝票だけが出る</summary>
    <Fact>
    Public Sub Search_WithSlipNoRange_ListsOnlyThatSlip()
        ' Shifts DEN_NO away from DATA_NO: 990001 becomes 10001 and 990002 becomes 10002. A range
        ' of 10001 to 10001 can then only match through DEN_NO, while column 0 is still expected
        ' to show 990001.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("UPDATE D61_PRD_HD SET DEN_NO = DATA_NO - 980000 WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI)))
        Using f As New ProductionDetailForm()
            f.Show()
            Application.DoEvents()
            Using d As New CompletedGoodsLotForm(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                Ctl(Of Ctl_GcColorText)(d, "txtDenNoFr").Text = "10001"
                Ctl(Of Ctl_GcColorText)(d, "txtDenNoTo").Text = "10001"
                Ctl(Of Button)(d, "btnOk").PerformClick()
                Assert.Equal(DialogResult.OK, d.DialogResult)
            End Using
            ' Search runs inside WithMessages, and the empty result proves no message box came up.
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(msgs) Application.DoEvents()))

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Dim texts = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 0).Text.Trim()).ToList()
            Assert.Contains("990001", texts)
            Assert.DoesNotContain("990002", texts)
        End Using
    End Sub
End Class
