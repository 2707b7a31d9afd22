' Seeds company ZT18 with a quote slip type, two customers, one product and two quotes dated
' today. Their single lines differ in customer, amounts and spec text (ZKIKAKU-A and ZKIKAKU-B).
' The test enters ZKIKAKU-B in the detail dialog, confirms with OK and searches on the main
' screen. It expects quote Z18-2 in the grid and Z18-1 absent. Ins writes every row under the
' company, and Cleanup removes those rows by company.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 018 見積明細表（LU03）：詳細設定（FRM_LU03_002）で 規格・型番 を指定して OK、集計（F1）にその見積だけが出る。
''' 画面は Main と同じく New FRM_LU03_001 で作って表示する（表示が要る：xvfb-run）。
''' 伝区・得意先・商品・見積はテスト用の会社 ZT18 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU03Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT18"

    Public Sub New()
        MyBase.New("LU03", C_KAI, "ZT18", "ZTPC18", "見積明細表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        ' Both quote lines below use slip type C10.
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL", "C10", "C", "見積", "見積", 1, 0)
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM", "Z18A", "得意先A", "得意A")
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM", "Z18B", "得意先B", "得意B")
        Ins("M52_HIN", "HIN_CD,HIN_NM,CNTER", "Z18H", "品Z18H", 0)
        Dim ymd As String = Date.Today.ToString("yyyyMMdd")
        ' 状況 1 = 見積（既定の条件は 仮見積・見積 を出す）
        Ins("D01_MIT_HD", "MDATA_NO,MIT_NO,TOKSK_CD,DEN_YMD,MIT_STATE,JYU_RELAY_FL,TAX_PROC_FL,CNTER", 990001, "Z18-1", "Z18A", ymd, 1, 0, 1, 0)
        Ins("D01_MIT_HD", "MDATA_NO,MIT_NO,TOKSK_CD,DEN_YMD,MIT_STATE,JYU_RELAY_FL,TAX_PROC_FL,CNTER", 990002, "Z18-2", "Z18B", ymd, 1, 0, 1, 0)
        Ins("D02_MIT_BD", "MDATA_NO,MMEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,KIKAKU,SUR,TANKA,KIN,ZEIOFF,GEN_ZEIOFF,IKKATUZEI,JUR,GAI_KIN,LOSS_FL,CNTER",
            990001, 1, 1, "C10", "Z18H", "ZKIKAKU-A", 10D, 100D, 1000D, 1000D, 700D, 100D, 0D, 0D, 0, 0)
        Ins("D02_MIT_BD", "MDATA_NO,MMEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,KIKAKU,SUR,TANKA,KIN,ZEIOFF,GEN_ZEIOFF,IKKATUZEI,JUR,GAI_KIN,LOSS_FL,CNTER",
            990002, 1, 1, "C10", "Z18H", "ZKIKAKU-B", 5D, 200D, 1000D, 1000D, 600D, 100D, 0D, 0D, 0, 0)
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
        ' This file saves no named condition, so C15_UNYO is not in the list.
        For Each tbl As String In New String() {"C06_DENKU", "M32_TOKSK", "M52_HIN", "D01_MIT_HD", "D02_MIT_BD", "C16_OPERATION_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_WithKikakuFromDialog_ListsOnlyThatQuote()
        Using f As New FRM_LU03_001()
            f.Show()
            Application.DoEvents()
            Using d As New FRM_LU03_002(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                ' Only 990002's line carries ZKIKAKU-B, so Z18-2 is the only quote that should
                ' match.
                Ctl(Of Ctl_GcColorText)(d, "txtKikaku").Text = "ZKIKAKU-B"
                Ctl(Of Button)(d, "btnOk").PerformClick()
                Assert.Equal(DialogResult.OK, d.DialogResult)
            End Using
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            ' 得意先別（２行形式）：列 1 の１行目が見積No
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Reading every row picks up the quote number from the first row of each pair.
            ' Whatever the second rows hold only matters if it equals a quote number.
            Dim texts = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 1).Text.Trim()).ToList()
            Assert.Contains("Z18-2", texts)
            Assert.DoesNotContain("Z18-1", texts)
        End Using
    End Sub
End Class
