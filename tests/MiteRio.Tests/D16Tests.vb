' Seeds one two-line sales slip (10,000 and 5,000) and one 15,000 deposit for customer ZT16A. It
' opens D16 with launch arguments placed in FK01.gstrAddParam, clears the full amount and runs F5.
' It then checks that D16_URI_KESI has one clearing row per sales line. Cleanup resets
' gstrAddParam to an empty array, so later tests in the FK01 collection do not inherit these
' arguments.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 003 個別入金消込（D16）：入金入力から「入金登録時同時消込」で起動された画面で、入金額と同額の売上伝票を
''' 全額消込して更新（F5）すると、売上明細ごとの消込（D16_URI_KESI）がその入金データNoで書かれること。
''' 画面は Main と同じく起動引数（gstrAddParam）を入れて New FRM_D16_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001（基本データの伝区 510）に得意先 ZT16A・売上伝票・入金伝票を書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class D16Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' C_URI and C_NYK serve as both DATA_NO and DEN_NO of the sales and deposit slips, and every
    ''' cleanup delete is keyed on them.
    ''' </summary>
    Private Const C_URI As Integer = 160001
    Private Const C_NYK As Integer = 160091

    Public Sub New()
        MyBase.New("D16", C_KAI, "ZT16", "ZTPC16", "個別入金消込")

        Ins("M32_TOKSK", "TOKSK_CD,SEQSK_CD,TOKSK_NM1,TOKSK_RM,SIME_TYPE,SEIQ_SIM_YMD", "ZT16A", "ZT16A", "得意先A", "得意A", 0, "20261199")
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,DEN_YMD,TOKSK_CD,SEQSK_CD,TOKSK_NM1,SIME_YMD,KEIJO_FL,GENKAKE_FL,CNTER",
            C_URI, C_URI, "20261105", "ZT16A", "ZT16A", "得意先A", "20261199", 1, 1, 0)
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KAZEI_CD,HIN_NM1,SUR,TANKA,KIN,CNTER", C_URI, 1, 1, "510", "A2", "商品1", 10D, 1000D, 10000D, 0)
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KAZEI_CD,HIN_NM1,SUR,TANKA,KIN,CNTER", C_URI, 2, 2, "510", "A2", "商品2", 5D, 1000D, 5000D, 0)
        Ins("D71_NYUKN_HD", "DATA_NO,DEN_NO,DEN_YMD,SEQSK_CD,TOKSK_CD,NYUDEN_SYU_FL,CNTER", C_NYK, C_NYK, "20261210", "ZT16A", "ZT16A", 0, 0)
        Ins("D72_NYUKN_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KIN,CNTER", C_NYK, 1, 1, "610", 15000D, 0)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        ' Table and column names are joined in as text; only the values are passed as parameters.
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gstrAddParam = New String() {}
        Dim sqls As String() = {
            "DELETE FROM D16_URI_KESI WHERE KAISYA_CD = @kai AND (DATA_NO = @uri OR NYUKN_DATA_NO = @nyk)",
            "DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = @uri",
            "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = @uri",
            "DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = @kai AND DATA_NO = @nyk",
            "DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND DATA_NO = @nyk",
            "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT16A'",
            "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
            "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
        For Each sql As String In sqls
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@uri", C_URI), New SqlParameter("@nyk", C_NYK))
        Next
    End Sub

    <Fact>
    Public Sub F5_AllKesikomi_WritesClearingPerSalesLine()
        ' The fourth element is the deposit DATA_NO, passed as text the way a launch argument
        ' would be.
        FK01.gstrAddParam = New String() {"FkHb_D16.exe", "0", "入金登録時同時消込", CStr(C_NYK)}
        Using f As New FRM_D16_001()
            f.Show()
            Application.DoEvents()
            ' Exactly one grid row is expected for the seeded customer before clearing.
            Assert.Equal(1, Ctl(Of FpSpread)(f, "spd1").ActiveSheet.RowCount)

            Ctl(Of Button)(f, "btnAllKesikomi").PerformClick()
            ' After clearing everything, the remaining uncleared amount reads "0", because the
            ' 15,000 deposit equals 10,000 + 5,000.
            Assert.Equal("0", Ctl(Of Label)(f, "lblKonMikesiKin").Text)
            Invoke(f, "SubF5Syori")
        End Using

        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(
            "SELECT MEI_SEQ, KESI_KIN FROM D16_URI_KESI WHERE KAISYA_CD = @kai AND DATA_NO = @uri AND NYUKN_DATA_NO = @nyk ORDER BY MEI_SEQ",
            ds, "", New SqlParameter("@kai", C_KAI), New SqlParameter("@uri", C_URI), New SqlParameter("@nyk", C_NYK)))
        ' Each row becomes "MEI_SEQ:KESI_KIN" in MEI_SEQ order, so the expected array lists the
        ' full amount of each sales line.
        Dim rows = ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("MEI_SEQ")) & ":" & CDec(r("KESI_KIN")).ToString("0")).ToList()
        Assert.Equal(New String() {"1:10000", "2:5000"}, rows)
    End Sub
End Class
