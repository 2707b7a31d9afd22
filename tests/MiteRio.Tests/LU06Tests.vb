' Seeds company ZT27 with an order slip type, two customers, one product and two order slips of
' one line each, carrying lot numbers ZLOTA and ZLOTB. Each test opens the detail dialog with the
' main screen's current condition, sets one filter, confirms with OK and searches. Each then
' expects order Z27-2 in column 1 and Z27-1 absent. xUnit builds a new instance for each test, so
' the constructor's inserts run before every test. The project-name update therefore changes only
' that run's slip 990002.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 127 受注明細表（LU06）：詳細設定（LookupConditionForm）で LotNo を指定して OK、集計（F1）にその受注伝票だけが出る。
''' 画面は Main と同じく New FRM_LU06_001 で作って表示する（表示が要る：xvfb-run）。
''' 伝区・得意先・商品・受注伝票はテスト用の会社 ZT27 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU06Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT27"

    Public Sub New()
        MyBase.New("LU06", C_KAI, "ZT27", "ZTPC27", "受注明細表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL", "410", "4", "受注", "受注", 1, 0)
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM", "Z27A", "得意先A", "得意A")
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM", "Z27B", "得意先B", "得意B")
        Ins("M52_HIN", "HIN_CD,HIN_NM,CNTER", "Z27H", "品Z27H", 0)
        Dim ymd As String = Date.Today.ToString("yyyyMMdd")
        ' The delivery date equals the slip date, and both are today.
        Ins("D06_JYU_HD", "JDATA_NO,TOKSK_CD,JYU_NO,DEN_YMD,NOUKI_YMD,CNTER", 990001, "Z27A", "Z27-1", ymd, ymd, 0)
        Ins("D06_JYU_HD", "JDATA_NO,TOKSK_CD,JYU_NO,DEN_YMD,NOUKI_YMD,CNTER", 990002, "Z27B", "Z27-2", ymd, ymd, 0)
        ' The lot numbers differ per slip, so a lot range can select just one slip.
        Ins("D07_JYU_BD", "JDATA_NO,JMEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SUR,TANKA,KIN,ZEIOFF,GEN_ZEIOFF,IKKATUZEI,JUR,GAI_KIN,LOT_NO,CNTER",
            990001, 1, 1, "410", "Z27H", 10D, 100D, 1000D, 1000D, 700D, 100D, 0D, 0D, "ZLOTA", 0)
        Ins("D07_JYU_BD", "JDATA_NO,JMEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SUR,TANKA,KIN,ZEIOFF,GEN_ZEIOFF,IKKATUZEI,JUR,GAI_KIN,LOT_NO,CNTER",
            990002, 1, 1, "410", "Z27H", 5D, 200D, 1000D, 1000D, 600D, 100D, 0D, 0D, "ZLOTB", 0)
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
        ' Deletes by company only, so every ZT27 row in these tables is removed.
        For Each tbl As String In New String() {"C06_DENKU", "M32_TOKSK", "M52_HIN", "D06_JYU_HD", "D07_JYU_BD", "C16_OPERATION_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_WithLotNoFromDialog_ListsOnlyThatSlip()
        Using f As New FRM_LU06_001()
            f.Show()
            Application.DoEvents()
            Using d As New LookupConditionForm(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                Ctl(Of Ctl_GcColorText)(d, "txtLotNoFr").Text = "ZLOTB"
                ' Setting both From and To to ZLOTB makes a one-value range that excludes ZLOTA.
                Ctl(Of Ctl_GcColorText)(d, "txtLotNoTo").Text = "ZLOTB"
                Ctl(Of Button)(d, "btnOk").PerformClick()
                Assert.Equal(DialogResult.OK, d.DialogResult)
            End Using
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            ' 得意先別（２行形式）：列 1 の１行目が受注No
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Dim texts = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 1).Text.Trim()).ToList()
            Assert.Contains("Z27-2", texts)
            Assert.DoesNotContain("Z27-1", texts)
        End Using
    End Sub

    <Fact>
    Public Sub Search_WithQuoteInProjectName_ListsThatSlip()
        ' The stored project name contains an apostrophe, and the update must succeed before the
        ' screen is opened.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("UPDATE D06_JYU_HD SET KENMEI = @nm WHERE KAISYA_CD = @kai AND JDATA_NO = 990002", 0,
            New SqlParameter("@nm", "O'Neil 邸"), New SqlParameter("@kai", C_KAI)))
        Using f As New FRM_LU06_001()
            f.Show()
            Application.DoEvents()
            Using d As New LookupConditionForm(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                ' The filter text is only the start of the stored name, and it still contains the
                ' apostrophe.
                Ctl(Of Ctl_GcColorText)(d, "txtKenmei").Text = "O'Neil"
                Ctl(Of Button)(d, "btnOk").PerformClick()
                Assert.Equal(DialogResult.OK, d.DialogResult)
            End Using
            ' An empty result means the search finished without showing any message or preview.
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Dim texts = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 1).Text.Trim()).ToList()
            Assert.Contains("Z27-2", texts)
            Assert.DoesNotContain("Z27-1", texts)
        End Using
    End Sub
End Class
