' Runs the stocktake form end to end. Each test seeds one warehouse, its products and their book
' stock. It then drives the form's private handlers by name, as a user's keys and buttons would,
' and reads the written slip back with SQL. Every test begins with AddMasters, and Cleanup removes
' the same warehouse-scoped rows, so tests in the shared FK01 collection do not see each other's
' data. Field reads private form fields by reflection, both to fill dialog inputs and to inspect
' flags such as m_Imported. In the import test, a timer runs during the blocking F11 call to fill,
' press and close the import dialog and to harvest and dismiss message windows.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' 111 棚卸入力（D51）：倉庫・棚卸日で帳簿在庫を明細に出し、実地棚卸数量を入れて更新（F5）すると差異の棚卸伝票（電区 713）が
''' 入出庫ヘッダ（D41_NYUSYU_HD）・明細（D42_NYUSYU_BD）に書かれること。インポート（F11 の StocktakeImportForm）で
''' 棚卸数のファイルを取り込むと、この端末の棚卸ワーク（WD15_TANA）に帳簿の行と取り込んだ数が入ること。
''' 画面は Main と同じく New StocktakeEntryForm で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001・担当者 9999 で、倉庫 ZS51・商品 ZH51 と在庫（R31_SOUKO_HIN、2026/11/01 に 10 個）を作り、後で消す。
''' 棚卸日は決算日と同じ日（月末）にして、決算日と異なる旨の問い合わせを出さない。
''' </summary>
<Collection("FK01")>
Public Class D51Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_SOUKO As String = "ZS51"
    Private Const C_HIN As String = "ZH51"
    ''' <summary>
    ''' The entry form and the import dialog both get this date, and the first test expects it back
    ''' unchanged as the slip date.
    ''' </summary>
    Private Const C_TANA_YMD As String = "20261130"

    Public Sub New()
        MyBase.New("D51", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Slips are found by their issuing warehouse. The body and log deletes that use this
        ' subquery must therefore run before the header delete; otherwise the subquery finds no
        ' headers and leaves their rows behind.
        Const C_DATA As String = "(SELECT DATA_NO FROM D41_NYUSYU_HD WHERE KAISYA_CD = @kai AND SYUSOUKO_CD = @souko)"
        ' The deletes go from work and stock rows, through slip logs and bodies, to headers, and
        ' end with the masters. The LIKE on product codes also removes ZH52, which only the import
        ' test creates.
        For Each sql As String In New String() {
                "DELETE FROM WD15_TANA WHERE KAISYA_CD = @kai AND SOUKO_CD = @souko",
                "DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = @souko",
                "DELETE FROM DR42_NYUSYU_BD_LOG WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_DATA,
                "DELETE FROM DR41_NYUSYU_HD_LOG WHERE KAISYA_CD = @kai AND SYUSOUKO_CD = @souko",
                "DELETE FROM D42_NYUSYU_BD WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_DATA,
                "DELETE FROM D41_NYUSYU_HD WHERE KAISYA_CD = @kai AND SYUSOUKO_CD = @souko",
                "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZH5%'",
                "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = @souko"}
            ' The results are not checked, so a delete that finds nothing does not stop the
            ' deletes after it.
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO), New SqlParameter("@hin", C_HIN))
        Next
        ' Operation-log and active-program rows are matched by a ZT prefix on the operator id, not
        ' by warehouse.
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>倉庫1件、在庫管理する商品1件（標準原価 100、単位 個）、その倉庫への入庫 10 個（2026/11/01）</summary>
    Private Shared Sub AddMasters()
        ' Each insert must return 0 from RunSql, so a failed seed stops the test here rather than
        ' showing up later as a missing grid row.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN, TRK_YMD, MNT_YMD) VALUES (@kai, @cd, @nm, @nm, 1, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SOUKO), New SqlParameter("@nm", "棚卸テスト倉庫"))))
        ' Stock is kept for this product. Its standard cost of 100 becomes the slip unit price: 2
        ' short × 100 = 200 in the F5 test.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, LOT_FL, GENKA_HOU, SIYO_KBN, TANI_NM, HGEN_TNK_NUKI, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, 1, 0, 0, 1, @tani, 100, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "棚卸テスト商品"), New SqlParameter("@tani", "個"))))
        ' A single stock row of 10 units forms the book stock. The import test reuses the same
        ' DATA_NO with MEI_SEQ 2 for its second product.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, DEN_YMD, INOUT_YMD, DENKU_CD, SUR, ZEIOFF, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @souko, @hin, '7', 999951, 1, '20261101', '20261101', '711', 10, 1000, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO), New SqlParameter("@hin", C_HIN))))
    End Sub

    ''' <summary>画面のフィールド</summary>
    Private Shared Function Field(Of T)(ByVal PI_Form As Form, ByVal PI_Name As String) As T
        ' GetField only sees fields declared on the form's runtime type. A wrong name gives
        ' Nothing, and GetValue then throws; CType fails if the field's value is not a T.
        Return CType(PI_Form.GetType().GetField(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), T)
    End Function

    <Fact>
    Public Sub F5_CountedQuantity_WritesAdjustmentSlip()
        AddMasters()
        Dim msgs As List(Of String)
        Using f As New StocktakeEntryForm()
            f.Show()
            Application.DoEvents()
            '倉庫・棚卸日を入れて商品（至）で Enter：帳簿在庫が明細に出る
            Ctl(Of Ctl_GcColorText)(f, "txtSoukoCd").Text = C_SOUKO
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmd").Text = C_TANA_YMD
            Dim hinTo As Ctl_GcCdBox = Ctl(Of Ctl_GcCdBox)(f, "txtHinCd_To")
            ' Enter on the upper bound of the product range starts the load. The empty list means
            ' the load raised no question or error dialog at all.
            msgs = WithMessages(f, Sub() Invoke(f, "NrmCtl_KeyDown", hinTo, New KeyEventArgs(Keys.Enter)), Sub(t) Application.DoEvents())
            Assert.Empty(msgs)
            '実地棚卸数量（明細の 8 項目目）を 8 に：差異 2
            EnterCell(f, 7, 8D)
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        ' Nothing entries are skipped before the prefix test, and exactly one registration message
        ' must be present.
        Assert.Single(msgs.Where(Function(m) m IsNot Nothing AndAlso m.StartsWith("登録した伝票No")))
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(
            "SELECT H.DENKU_CD, H.DEN_YMD, B.HIN_CD, B.SUR, B.TANKA, B.KIN FROM D41_NYUSYU_HD AS H" &
            " INNER JOIN D42_NYUSYU_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
            " WHERE H.KAISYA_CD = @kai AND H.SYUSOUKO_CD = @souko", ds, "D41", New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO)))
        Dim rows As DataRowCollection = ds.Tables("D41").Rows
        ' There is exactly one joined row, because the warehouse holds a single product and it has
        ' a difference.
        Assert.Equal(1, rows.Count)
        Assert.Equal("713", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(C_TANA_YMD, rows(0)("DEN_YMD").ToString.Trim)
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        ' The 8 counted against 10 booked is stored as a positive 2. Priced at the standard cost
        ' of 100, this gives an amount of 200.
        Assert.Equal(2D, CDec(rows(0)("SUR")))
        Assert.Equal(100D, CDec(rows(0)("TANKA")))
        Assert.Equal(200D, CDec(rows(0)("KIN")))
    End Sub

    <Fact>
    Public Sub F11_ImportedCounts_ReachEntryGridAndAdjustmentSlip()
        AddMasters()
        '2品目め：帳簿 5 個
        Const C_HIN2 As String = "ZH52"
        ' A second product with 5 units booked makes the import fill two grid rows with different
        ' differences.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, LOT_FL, GENKA_HOU, SIYO_KBN, TANI_NM, HGEN_TNK_NUKI, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @cd, 1, 0, 0, 1, '個', 100, GETDATE(), GETDATE())", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN2))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, DEN_YMD, INOUT_YMD, DENKU_CD, SUR, ZEIOFF, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @souko, @hin, '7', 999951, 2, '20261101', '20261101', '711', 5, 500, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO), New SqlParameter("@hin", C_HIN2))))
        Dim csv As String = Path.Combine(m_dir, "tana.csv")
        ' Each line is code,count in code page 932. Counting 8 of ZH51 and 4 of ZH52 gives
        ' expected differences of 10 − 8 = 2 and 5 − 4 = 1.
        File.WriteAllText(csv, C_HIN & ",8" & vbCrLf & C_HIN2 & ",4" & vbCrLf, Text.Encoding.GetEncoding(932))
        Dim msgs As New List(Of String)
        Using f As New StocktakeEntryForm()
            f.Show()
            Application.DoEvents()
            '倉庫・商品指定のまま F11：取込画面で倉庫・棚卸日・ファイルを入れてインポート、閉じる（メッセージは閉じる）
            Dim started As Boolean = False, closing As Boolean = False
            ' Harvested message forms are remembered, because their queued Close may not have run
            ' before the next tick sees them again.
            Dim handled As New HashSet(Of Form)
            ' SubF11Syori is called synchronously below, and this timer ticks during that call,
            ' playing the user's part in the dialog.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        Dim dlg As Form = Application.OpenForms.OfType(Of StocktakeImportForm)().FirstOrDefault()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Any other visible form is treated as a message window; the entry
                            ' form and the import dialog are skipped.
                            If frm Is f OrElse frm Is dlg OrElse Not frm.Visible OrElse handled.Contains(frm) Then Continue For
                            handled.Add(frm)
                            For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                                ' Every String field of that form, public or not, is collected, so
                                ' msgs can also hold unrelated strings or Nothing.
                                If fi.FieldType Is GetType(String) Then msgs.Add(CStr(fi.GetValue(frm)))
                            Next
                            ' Close is queued instead of called, so the tick handler finishes
                            ' before the form goes away.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                        ' Until the dialog is shown, ticks only clear message windows.
                        If dlg Is Nothing OrElse Not dlg.Visible Then Exit Sub
                        If Not started Then
                            started = True
                            Field(Of Ctl_GcColorText)(dlg, "txtSoukoCd").Text = C_SOUKO
                            Field(Of Ctl_GcColorDate)(dlg, "txtDenYmd").Text = C_TANA_YMD
                            Field(Of TextBox)(dlg, "txtFile").Text = csv
                            ' The import click is queued with BeginInvoke, so this tick returns
                            ' first and later ticks can still harvest and close the message the
                            ' import shows.
                            dlg.BeginInvoke(New Action(Sub() Invoke(dlg, "btnImport_Click", dlg, EventArgs.Empty)))
                        ElseIf Not closing AndAlso Field(Of Boolean)(dlg, "m_Imported") Then
                            closing = True
                            dlg.BeginInvoke(New Action(Sub() Invoke(dlg, "btnClose_Click", dlg, EventArgs.Empty)))
                        End If
                    End Sub
                t.Start()
                Invoke(f, "SubF11Syori")
            End Using
            ' This text comes from the harvested message-window fields, not from WithMessages.
            Assert.Contains("インポートしました。", msgs)
            '取り込んだ倉庫の帳簿在庫が明細に出て、棚卸数量（項目7）に取り込んだ数
            Dim sh As FarPoint.Win.Spread.SheetView = Ctl(Of FarPoint.Win.Spread.FpSpread)(f, "spd1").ActiveSheet
            Dim info As SpdComm2.gtypSpdInfo = Field(Of SpdComm2.gtypSpdInfo)(f, "m_SpdInfo")
            Dim counted As New Dictionary(Of String, Decimal)
            ' Each record spans DanSuu sheet rows, so r steps from record start to record start.
            ' Fld(n).Dan adds the row offset of item n within its record, and Fld(n).Retu gives
            ' its column.
            For r As Integer = 0 To sh.RowCount - 1 Step info.DanSuu
                ' Item 0 is the product code and item 7 the counted quantity. If a code appeared
                ' twice, the dictionary would keep the last value.
                counted(CStr(sh.Cells(r + info.Fld(0).Dan, info.Fld(0).Retu).Value).Trim) = CDec(sh.Cells(r + info.Fld(7).Dan, info.Fld(7).Retu).Value)
            Next
            Assert.Equal(8D, counted(C_HIN))
            Assert.Equal(4D, counted(C_HIN2))
            ' F5 must be enabled after the import closes, showing that the entry form is ready to
            ' save the imported counts.
            Assert.True(Ctl(Of Button)(f, "btnF5").Enabled)
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        Assert.Single(msgs.Where(Function(m) m IsNot Nothing AndAlso m.StartsWith("登録した伝票No")))
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(
            "SELECT B.HIN_CD, B.SUR FROM D41_NYUSYU_HD AS H INNER JOIN D42_NYUSYU_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
            " WHERE H.KAISYA_CD = @kai AND H.SYUSOUKO_CD = @souko ORDER BY B.HIN_CD", ds, "D41", New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO)))
        Dim rows As DataRowCollection = ds.Tables("D41").Rows
        ' Rows are ordered by product code, so ZH51 comes first with 10 − 8 = 2 and ZH52 second
        ' with 5 − 4 = 1.
        Assert.Equal(2, rows.Count)
        Assert.Equal(2D, CDec(rows(0)("SUR")))
        Assert.Equal(1D, CDec(rows(1)("SUR")))
    End Sub

    <Fact>
    Public Sub F11_Import_RefusesUnknownProduct()
        AddMasters()
        Dim csv As String = Path.Combine(m_dir, "tana.csv")
        ' The second line names a code that has no product master row, next to a valid first line.
        File.WriteAllText(csv, C_HIN & ",8" & vbCrLf & "GZZZ,1" & vbCrLf, Text.Encoding.GetEncoding(932))
        Dim msgs As List(Of String)
        Using f As New StocktakeImportForm()
            f.Show()
            Application.DoEvents()
            Field(Of Ctl_GcColorText)(f, "txtSoukoCd").Text = C_SOUKO
            Field(Of Ctl_GcColorDate)(f, "txtDenYmd").Text = C_TANA_YMD
            Field(Of TextBox)(f, "txtFile").Text = csv
            msgs = WithMessages(f, Sub() Invoke(f, "btnImport_Click", f, EventArgs.Empty), Sub(t) Application.DoEvents())
            ' The flag stays False even though the first line is valid, so the file is refused as
            ' a whole.
            Assert.False(Field(Of Boolean)(f, "m_Imported"))
        End Using
        ' The refusal message names the unknown code in square brackets.
        Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.Contains("[GZZZ]は存在しません"))
    End Sub

End Class
