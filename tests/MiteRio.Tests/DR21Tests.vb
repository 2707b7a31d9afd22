Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 024 発注更新履歴照会（DR21）：起動引数のデータNo の発注伝票を見出しと明細で出すこと、無いデータNo なら「存在しません」と断ること。
''' 画面は発注入力から開かれるのと同じく FK01.gstrAddParam(2) にデータNo を入れて New FRM_DR21_001 を表示する（表示が要る：xvfb-run）。
''' 伝票毎外税の外税計は未解決の issue 34（4）なので、ここでは見ない。会社 0001 に発注伝票（データNo 990024）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DR21Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private ReadOnly m_param As String() = FK01.gstrAddParam

    Public Sub New()
        MyBase.New("DR21", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D21_HTU_HD", "D22_HTU_BD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND HDATA_NO = 990024", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        If m_param IsNot Nothing Then FK01.gstrAddParam = m_param
    End Sub

    ''' <summary>データNo PI_DataNo を起動引数にして画面を表示し、PI_Check で見る。出たメッセージを返す</summary>
    Private Shared Function Open(ByVal PI_DataNo As Integer, ByVal PI_Check As Action(Of Form)) As List(Of String)
        FK01.gstrAddParam = New String() {"", "", CStr(PI_DataNo)}
        Using f As New FRM_DR21_001()
            Dim msgs As List(Of String) = WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents())
            PI_Check(f)
            Return msgs
        End Using
    End Function

    <Fact>
    Public Sub Open_ShowsTheOrderOfTheDataNo()
        For Each sql As String In New String() {
                "INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, TUKA_CD, SIRSK_CD, SIRSK_NM1, DEN_YMD, NOUKI_YMD, TAN_CD, KENMEI, CNTER, INPMAN, TRK_YMD, MNT_YMD) " &
                    "VALUES (@kai, 990024, '990024', 'JPY', 'ZT24', 'ZT Supply', '20261210', '20261220', '9999', 'Bolts', 0, '9999', '2026-12-10', '2026-12-10')",
                "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, NOUKI_YMD, CNTER) VALUES (@kai, 990024, 1, 1, 'ZT01', 'Bolt M6', 40, 25, 1000, '20261220', 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
        Dim msgs As List(Of String) = Open(990024,
            Sub(f)
                Assert.Equal("990024", Ctl(Of Control)(f, "txtHtuNo").Text.Trim)
                Assert.Equal("ZT24", Ctl(Of Label)(f, "lblSirskCd").Text.Trim)
                Assert.Equal("Bolts", Ctl(Of Label)(f, "lblKenmei").Text.Trim)
                Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
                Dim cells As List(Of String) = (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text.Trim).ToList()
                Assert.Contains("ZT01", cells)
                Assert.Contains("Bolt M6", cells)
                Assert.Contains("1,000", cells)
            End Sub)
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub Open_RefusesADataNoWithoutOrder()
        Dim msgs As List(Of String) = Open(990024, Sub(f) Exit Sub)
        Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.StartsWith("指定された発注伝票は存在しません。"))
    End Sub
End Class
