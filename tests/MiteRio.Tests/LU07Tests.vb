' Seeds company ZT94 with a sales slip type, a customer and three booked sales slips on fixed
' dates. Two slips fall on the same day, worth 1,000 and 500, and one falls on the next day, worth
' 200. Search picks two totalling items by combo index, sets the date range to the whole month of
' those slips and clicks search, returning the messages shown. One test reads the grid for daily
' amounts and running totals. The other picks the same item twice and expects a refusal message.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 094 日計表（LU07）：伝票日付 2026/12/01～2026/12/31 で集計（F1）すると、日ごとに選んだ集計項目（売上・入金）の合計が出る。
''' 画面は Main と同じく New FRM_LU07_001 で作って表示する（表示が要る：xvfb-run）。行はテスト用の会社 ZT94 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU07Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT94"

    Public Sub New()
        MyBase.New("LU07", C_KAI, "ZT94", "ZTPC94", "日計表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL,GENKAKE_FL,URIK_FUGO,KNG_FUGO", "510", "5", "売上", "売上", 1, 0, 1, 1, 1)
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,SEQSK_CD", "Z94A", "得意先A", "得意A", "Z94A")
        ' All three headers have KEIJO_FL set to 1, and the customer is its own billing target.
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,TOKSK_CD,SEQSK_CD,DEN_YMD,KEIJO_FL,GENKAKE_FL,TAX_PROC_FL,CNTER", 990001, 990001, "Z94A", "Z94A", "20261210", 1, 1, 0, 0)
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SUR,TANKA,KIN,ZEIOFF,ZEI,IKKATUZEI,CNTER", 990001, 1, 1, "510", "Z94H", 10D, 100D, 1000D, 1000D, 100D, 100D, 0)
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,TOKSK_CD,SEQSK_CD,DEN_YMD,KEIJO_FL,GENKAKE_FL,TAX_PROC_FL,CNTER", 990002, 990002, "Z94A", "Z94A", "20261210", 1, 1, 0, 0)
        ' This second slip is on the same day, so its 500 adds to the 1,000 above for a daily
        ' total of 1,500.
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SUR,TANKA,KIN,ZEIOFF,ZEI,IKKATUZEI,CNTER", 990002, 1, 1, "510", "Z94H", 5D, 100D, 500D, 500D, 50D, 50D, 0)
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,TOKSK_CD,SEQSK_CD,DEN_YMD,KEIJO_FL,GENKAKE_FL,TAX_PROC_FL,CNTER", 990003, 990003, "Z94A", "Z94A", "20261211", 1, 1, 0, 0)
        ' This slip stands alone on the next day with 200.
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SUR,TANKA,KIN,ZEIOFF,ZEI,IKKATUZEI,CNTER", 990003, 1, 1, "510", "Z94H", 2D, 100D, 200D, 200D, 20D, 20D, 0)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                     String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C06_DENKU", "M32_TOKSK", "D11_URI_HD", "D12_URI_BD", "C16_OPERATION_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>集計項目 1・2 を選び、伝票日付 2026/12 で集計（F1）する。出たメッセージを返す</summary>
    Private Shared Function Search(ByVal PI_Form As Form, ByVal PI_Item1 As Integer, ByVal PI_Item2 As Integer) As List(Of String)
        ' 集計項目：1 売上発生・2 売上累計・3 粗利発生…
        Ctl(Of Ctl_GcColorCombo)(PI_Form, "cboTotalItem01").SelectedIndex = PI_Item1
        ' The two indexes must differ, or the screen refuses the search, as the last test shows.
        Ctl(Of Ctl_GcColorCombo)(PI_Form, "cboTotalItem02").SelectedIndex = PI_Item2
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtDenYmd_F").Value = New Date(2026, 12, 1)
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtDenYmd_T").Value = New Date(2026, 12, 31)
        Return WithMessages(PI_Form, Sub() Ctl(Of Button)(PI_Form, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents())
    End Function

    <Fact>
    Public Sub Search_ShowsDailySalesAndRunningTotal()
        Using f As New FRM_LU07_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, 1, 2))
            ' 12/10 は 1,000 + 500、12/11 は 200。売上累計は日ごとに足していく
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            ' Rows with an empty first cell are skipped. Each kept row joins its first four cells
            ' with | as date, weekday, item 1 and item 2.
            Dim rows = Enumerable.Range(0, sh.RowCount).Where(Function(r) sh.Cells(r, 0).Text <> "").Select(Function(r) String.Join("|", Enumerable.Range(0, 4).Select(Function(c) sh.Cells(r, c).Text)))
            ' The running total goes 1,500, then 1,500 + 200 = 1,700, and the total row shows
            ' 1,700 in both columns. The weekday texts can be fixed here because the slip dates
            ' are fixed.
            Assert.Equal({"12/10|(木)|1,500|1,500", "12/11|(金)|200|1,700", "合計||1,700|1,700"}, rows.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Search_SameItemTwice_IsRefused()
        Using f As New FRM_LU07_001()
            f.Show()
            Application.DoEvents()
            ' Index 1 in both combos selects sales occurrence twice.
            Assert.Contains("既に同じ集計項目が選択されています", Search(f, 1, 1))
        End Using
    End Sub
End Class
