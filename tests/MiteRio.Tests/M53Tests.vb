' Tests the stock-by-warehouse import dialog FRM_M53_003 and the bulk registration form FRM_FK19.
' Import writes the given lines to a Shift_JIS text file in m_dir and opens the dialog. It chooses
' the import layout by radio button name, points the dialog at the file and clicks OK, then
' returns the message texts. The first test imports the 8-field layout and then the 5-field layout
' into the same rows and checks the merged result. The second test checks which warehouse receives
' a registration when the code box is changed after a search. Seed rows use ZS53 and ZH53A/ZH53B,
' and Cleanup removes them again.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' 071 倉庫別商品登録（M53）のインポート（FRM_M53_003）：画面の説明どおりのタブ区切りファイル（在庫量と開始残高の8項目、
''' 開始残高のみの5項目）を、それぞれ2商品ぶん取り込んで倉庫別商品（M53_SOUKO_HIN）に書くこと。
''' ダイアログは M53 の画面と同じく New FRM_M53_003 で作って表示し、ファイルと取込内容を選んで OK を押す（表示が要る：xvfb-run）。
''' SQL Server の代替と db/ の基本データが前提。会社 0001・担当者 9999 で、倉庫 ZS53・在庫管理する商品 ZH53A/ZH53B を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M53Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M53", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Stock rows are deleted first, both by warehouse and by product, so rows a test
        ' registered under another warehouse are removed too. Products and the warehouse are
        ' deleted after them.
        For Each sql As String In New String() {
                "DELETE FROM M53_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZS53'",
                "DELETE FROM M53_SOUKO_HIN WHERE KAISYA_CD = @kai AND HIN_CD IN ('ZH53A', 'ZH53B')",
                "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD IN ('ZH53A', 'ZH53B')",
                "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZS53'",
                "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>取込内容 PI_Radio でファイル PI_Lines を取り込み、出たメッセージを返す</summary>
    Private Function Import(ByVal PI_Radio As String, ByVal ParamArray PI_Lines() As String) As List(Of String)
        ' The file is named after the radio button, so the two imports of one test write separate
        ' files.
        Dim file As String = Path.Combine(m_dir, PI_Radio & ".txt")
        ' The dialog reads the file as Shift_JIS, so the lines are written in that encoding.
        IO.File.WriteAllLines(file, PI_Lines, Encoding.GetEncoding("Shift_JIS"))
        Using f As New FRM_M53_003()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_ColorRadio)(f, PI_Radio).Checked = True
            Ctl(Of CheckBox)(f, "chkFrom2").Checked = False
            Ctl(Of Control)(f, "txtFilePath").Text = file
            ' The import runs on the UI thread, so DoEvents is enough as the pump. Returning
            ' inside Using disposes the dialog once the messages are collected.
            Return WithMessages(f, Sub() Ctl(Of Button)(f, "btnOK").PerformClick(), Sub(t) Application.DoEvents())
        End Using
    End Function

    <Fact>
    Public Sub Import_EachDocumentedLayout_WritesTwoProducts()
        Dim kai As New SqlParameter("@kai", C_KAI)
        ' RunSql must return 0 for each seed insert.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN) VALUES (@kai, 'ZS53', N'倉庫', N'倉庫', 1)", 0, kai)))
        For Each hin As String In New String() {"ZH53A", "ZH53B"}
            ' The products get ZAIKO_YOUHI 1, which marks them as stock-managed.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, SIYO_KBN) VALUES (@kai, @hin, @hin, @hin, 1, 1)", 0,
                                                      New SqlParameter("@kai", C_KAI), New SqlParameter("@hin", hin))))
        Next
        '在庫量と開始残高：倉庫・商品・最低・適正・最大在庫量・開始残高日・開始残高数量・開始残高金額（8項目）
        Assert.Contains("2行　インポートしました", Import("radBoth", "ZS53" & vbTab & "ZH53A" & vbTab & "1" & vbTab & "2" & vbTab & "3" & vbTab & "20260401" & vbTab & "4" & vbTab & "400",
                                       "ZS53" & vbTab & "ZH53B" & vbTab & "5" & vbTab & "6" & vbTab & "7" & vbTab & "20260401" & vbTab & "8" & vbTab & "800"))
        '開始残高のみ：倉庫・商品・開始残高日・開始残高数量・開始残高金額（5項目）
        Assert.Contains("2行　インポートしました", Import("radKaisi", "ZS53" & vbTab & "ZH53A" & vbTab & "20260501" & vbTab & "10" & vbTab & "1000",
                                        "ZS53" & vbTab & "ZH53B" & vbTab & "20260501" & vbTab & "20" & vbTab & "2000"))
        Dim ds As New DataSet
        ' ORDER BY HIN_CD makes rows(0) ZH53A and rows(1) ZH53B.
        FK01.gcnnMain.ExecuteAdapter("SELECT HIN_CD, SAIDAI_ZAI, ST_KAZN_YMD, ST_KAZN_SUR, ST_KAZN_KIN_NUKI FROM M53_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZS53' ORDER BY HIN_CD", ds, "M53", New SqlParameter("@kai", C_KAI))
        Dim rows As DataRowCollection = ds.Tables("M53").Rows
        Assert.Equal(2, rows.Count)
        ' The maximum stock values 3 and 7 come from the first import and survive the second one,
        ' which carries only opening-balance fields.
        Assert.Equal(3D, CDec(rows(0)("SAIDAI_ZAI")))
        Assert.Equal(7D, CDec(rows(1)("SAIDAI_ZAI")))
        ' The opening date, quantity 20 and amount 2000 come from the second import's ZH53B line
        ' and replace the values from the first import.
        Assert.Equal("20260501", rows(1)("ST_KAZN_YMD").ToString.Trim)
        Assert.Equal(20D, CDec(rows(1)("ST_KAZN_SUR")))
        Assert.Equal(2000D, CDec(rows(1)("ST_KAZN_KIN_NUKI")))
    End Sub

    ''' <summary>一括登録（FRM_FK19）：倉庫 ZS53 で検索した後に倉庫コードを変えて OK を押しても、検索した倉庫に登録すること</summary>
    <Fact>
    Public Sub FK19_OK_RegistersUnderTheWarehouseSearched()
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN) VALUES (@kai, 'ZS53', N'倉庫', N'倉庫', 1)", 0, New SqlParameter("@kai", C_KAI))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, SIYO_KBN) VALUES (@kai, 'ZH53A', 'ZH53A', 'ZH53A', 1, 1)", 0, New SqlParameter("@kai", C_KAI))))
        Using f As New FRM_FK19()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSoukoCd").Text = "ZS53"
            Ctl(Of Control)(f, "txtHinCdFr").Text = "ZH53A"
            Ctl(Of Control)(f, "txtHinCdTo").Text = "ZH53A"
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(t) Application.DoEvents()))
            ' The warehouse code is changed after the search but before OK, and the product must
            ' still be registered under ZS53.
            Ctl(Of Control)(f, "txtSoukoCd").Text = "0001"
            Ctl(Of ListView)(f, "lstView").Items(0).Checked = True
            ' Checking the first list item selects ZH53A, the only product in the searched range.
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnOK").PerformClick(), Sub(t) Application.DoEvents()))
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SOUKO_CD FROM M53_SOUKO_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZH53A'", ds, "M53", New SqlParameter("@kai", C_KAI))
        ' Exactly one row must exist and it must be under ZS53, so a registration under 0001 fails
        ' the check.
        Assert.Equal({"ZS53"}, ds.Tables("M53").Rows.Cast(Of DataRow).Select(Function(r) r("SOUKO_CD").ToString.Trim).ToArray())
    End Sub

End Class
