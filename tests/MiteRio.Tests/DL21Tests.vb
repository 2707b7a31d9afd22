' Builds a supplier, one purchase order header and two detail lines for company 0001 each time a
' test instance is constructed, and Cleanup deletes them again together with the log and
' active-program rows of ZT users. The first test drives the order sheet form through search and
' F10. Meanwhile a timer deals with the windows F10 opens: previews become xlsx files in the
' per-test folder, which Values then reads. The test finally reads the header's flags back from
' the database. The second test only checks that a number range finds the same order.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 116 注文書（DL21）：未発行の発注伝票を検索し、発行（F10）で注文書・見積依頼書を作って発行フラグ（DENHA_FL・CHECK_FL）を立てること。
''' 画面は Main と同じく New OrderSheetForm で作って表示し、仕入先を入れて検索ボタン、発行ボタンを押す（表示が要る：xvfb-run）。
''' プレビューは開いたところで Excel に書き出して閉じる。帳票のひな形は bin/ の FkHb_ListFmtDL21_注文書.xlsx（setup/ から）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の基本データが前提。
''' 会社 0001・担当者 9999 で、仕入先 ZP21S と発注伝票 921001（発注No は D21 が保存するとおり 9 桁右詰め）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DL21Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_HDATA_NO As Integer = 921001

    Public Sub New()
        MyBase.New("DL21", C_KAI, "ZT21", "ZTPC21", "注文書")
        ' Files the program writes go to the per-test folder m_dir, which is where Values later
        ' opens the written workbooks.
        FK01.gstrMyTmpDirNm = m_dir
        ' The report template is looked for in the folder of the test assembly itself.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(DL21Tests).Assembly.Location)

        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,KEISYO_NM,GAIKOKU_FL,CNTER", "ZP21S", "Ｚ発注先", "御中", 0, 0)
        ' HTU_NO is stored right-aligned in 9 characters: CStr(921001).PadLeft(9) gives three
        ' spaces followed by 921001.
        Ins("D21_HTU_HD", "HDATA_NO,HTU_NO,DEN_YMD,SIRSK_CD,SIRSK_NM1,NOUKI_YMD,KENMEI,DENHA_FL,CHECK_FL,CNTER,INPMAN",
            C_HDATA_NO, CStr(C_HDATA_NO).PadLeft(9), "20261214", "ZP21S", "Ｚ発注先", "20261220", "Z件名", 0, 0, 0, "9999")
        Ins("D22_HTU_BD", "HDATA_NO,HMEI_SEQ,DENKU_CD,HIN_CD,LINE_NO,SUR,TANKA,KIN,JUR,HIN_NM1,KIKAKU,TANI_NM,BIKOU,BIKOU2,CHECK_MK,CNTER",
            C_HDATA_NO, 1, "010", "ZP21H1", 1, 10D, 1500D, 15000D, 0D, "Ｚ商品１", "規格Ａ", "個", "", "", 0, 0)
        Ins("D22_HTU_BD", "HDATA_NO,HMEI_SEQ,DENKU_CD,HIN_CD,LINE_NO,SUR,TANKA,KIN,JUR,HIN_NM1,KIKAKU,TANI_NM,BIKOU,BIKOU2,CHECK_MK,CNTER",
            C_HDATA_NO, 2, "010", "ZP21H2", 2, 4D, 1000D, 4000D, 0D, "Ｚ商品２", "規格Ｂ", "箱", "", "", 0, 0)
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
        ' Details are deleted before their header, then the supplier; results are not checked, so
        ' rows that are already gone do not fail the cleanup.
        FK01.gcnnMain.RunSql("DELETE FROM D22_HTU_BD WHERE KAISYA_CD = @kai AND HDATA_NO = @no", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_HDATA_NO))
        FK01.gcnnMain.RunSql("DELETE FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND HDATA_NO = @no", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_HDATA_NO))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZP21S'", 0, New SqlParameter("@kai", C_KAI))
        ' Log and active-program rows are matched by the ZT user prefix, so rows of any ZT test
        ' user of this company are removed too.
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>書き出した帳票の値（空でないセル）</summary>
    Private Function Values(ByVal PI_DocNm As String) As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, PI_DocNm & ".xlsx")))
            ' Only the first worksheet is read, and each non-empty value becomes trimmed text, so
            ' the asserts compare whole cell texts such as 19,000.
            Return pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim).ToList()
        End Using
    End Function

    <Fact>
    Public Sub Issue_PrintsOrderAndQuoteRequestAndSetsFlags()
        Dim previews As New List(Of String)
        Dim msgs As New List(Of String)
        Using f As New OrderSheetForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSirskCd").Text = "ZP21S"
            ' Both print check boxes and preview are switched on, which is why F10 is later
            ' expected to open two previews.
            Ctl(Of CheckBox)(f, "chkInsatuChumon").Checked = True
            Ctl(Of CheckBox)(f, "chkInsatuIrai").Checked = True
            Ctl(Of CheckBox)(f, "chkPreview").Checked = True
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            ' Exactly one order is expected for supplier ZP21S, and column 1 of that row shows its
            ' data No.
            Assert.Equal(1, sh.RowCount)
            Assert.Equal(CStr(C_HDATA_NO), sh.Cells(0, 1).Text.Trim)

            'プレビューが開いたら Excel に書き出して閉じる
            Using t As New Timer With {.Interval = 200}
                ' The Windows Forms timer ticks on the UI thread whenever a message loop runs, so
                ' it can deal with windows that appear while the F10 click has not yet returned.
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' The open forms are copied into a fixed list first; the form under
                            ' test, hidden windows and FRM_COM09_001 windows are left alone.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            If TypeOf frm Is FRM_COM01_Preview Then
                                previews.Add(frm.Text)
                                ' The title is recorded so the number of previews can be checked,
                                ' and the export is what the test later reads back as 注文書.xlsx and
                                ' 見積依頼書.xlsx from m_dir.
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                'メッセージは記録して閉じる
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                ' Message windows keep their text in a private msgbox_text field;
                                ' a window without that field is recorded by its title, and any
                                ' entry here fails the test.
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            ' Close is queued with BeginInvoke so it runs after this tick handler
                            ' returns rather than while the window is still being handled.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                ' F10 is pressed only after the timer has started; otherwise a window it opens
                ' could wait with nothing to close it.
                f.btnF10.PerformClick()
            End Using
        End Using

        Assert.Empty(msgs)
        Assert.Equal(2, previews.Count)
        Dim chumon As List(Of String) = Values("注文書")
        Assert.Contains("Ｚ発注先 御中", chumon)
        Assert.Contains("Ｚ商品２", chumon)
        Assert.Contains("15,000", chumon)
        Assert.Contains("19,000", chumon)            '合計金額
        '見積依頼書は単価・金額を書かない
        Dim irai As List(Of String) = Values("見積依頼書")
        Assert.Contains("Ｚ商品１", irai)
        Assert.DoesNotContain("15,000", irai)

        Dim ds As New DataSet
        ' Both flags were inserted as 0 in the constructor, so reading 1 here shows that F10 set
        ' them.
        FK01.gcnnMain.ExecuteAdapter("SELECT DENHA_FL, CHECK_FL FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND HDATA_NO = @no", ds, "T",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_HDATA_NO))
        Assert.Equal(1, CInt(ds.Tables("T").Rows(0)("DENHA_FL")))
        Assert.Equal(1, CInt(ds.Tables("T").Rows(0)("CHECK_FL")))
    End Sub

    <Fact>
    Public Sub Search_FindsOrderByItsNumberRange()
        Using f As New OrderSheetForm()
            f.Show()
            Application.DoEvents()
            ' Both ends of the range are the same number, so only this order should appear; the
            ' typed value has no padding, while HTU_NO is stored padded to nine characters.
            Ctl(Of Control)(f, "txtHtuNoFr").Text = CStr(C_HDATA_NO)
            Ctl(Of Control)(f, "txtHtuNoTo").Text = CStr(C_HDATA_NO)
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            Assert.Equal(CStr(C_HDATA_NO), sh.Cells(0, 1).Text.Trim)
        End Using
    End Sub

End Class
