' Tests the supplier item price screen against the database. AddMasters seeds a supplier, two
' items and the chosen price rows. Each test then drives FRM_M55_001, or its output form
' FRM_M55_002, through private members reached by reflection, and reads the result back from
' M55_SIRSK_HIN_TNK or from the text file it writes. WaitIdle and EditCell stand in for a user
' waiting and typing, so they only work on a form that has already been shown. Cleanup removes the
' seeded supplier, items and prices, and the log and active-program rows.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 095 仕入先別商品単価登録（M55）：出力（F10）のテキスト出力は、仕入先コード・略名の列に、単価の行の仕入先を出す。
''' 仕入先を入れて単価入力へ進み、空きの行に商品と単価を入れて更新（F5）すると、その単価を税込単価とともに書く。
''' 画面は Main と同じく New FRM_M55_001 で作って表示し、F10 と同じく仕入先・単価区分を入れた FRM_M55_002 の出力項目とテキスト作成の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。仕入先 ZT55・商品 ZT551/ZT552 と単価を入れ、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M55Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Company code given to the base class and used by every seed and cleanup query, so every row
    ''' these tests touch belongs to this company.
    ''' </summary>
    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Supplier code shared by seeding, cleanup and the expected text lines. Cleanup deletes by
    ''' exact match, so rows for any other supplier code would be left behind.
    ''' </summary>
    Private Const C_SIR As String = "ZT55"

    Public Sub New()
        MyBase.New("M55", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Prices are deleted first, then items, then the supplier, which is the reverse of the
        ' order AddMasters inserts them.
        FK01.gcnnMain.RunSql("DELETE FROM M55_SIRSK_HIN_TNK WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT55%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>仕入先 ZT55、商品 ZT551・ZT552（仕入課税 Q2）と、PI_Hin の商品の単価 100（税込 110）</summary>
    Private Shared Sub AddMasters(ByVal ParamArray PI_Hin() As String)
        ' RunSql must return 0 for each insert, so a failed seed stops the test before any form
        ' opens.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, SIME_YMD1, OYA_FL, GENKAKE_FL, TAX_PROC_FL, TUKA_CD, SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, 'Sup55', 'Sup55', 1, 99, 1, 1, 0, 'JPY', '0', '0', '0', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))))
        ' Both items are created whatever PI_Hin holds, so the F5 test can add a price for ZT552
        ' even though no price was seeded for it.
        For Each hin As String In New String() {"ZT551", "ZT552"}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, KAZEI_SIRCD, KAZEI_URICD, HIRI_SUR, SIYO_KBN, TANI_NM, JUR_TANI_NM, G_TANKA_FL, TUKA_CD, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @hin, @hin, @hin, 'Q2', 'A2', 1, 1, '個', 'kg', 'P', 'JPY', GETDATE(), GETDATE())",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@hin", hin))))
        Next
        ' Each code in PI_Hin gets one price row of 100 without tax and 110 with tax. An empty
        ' PI_Hin seeds no prices.
        For Each hin As String In PI_Hin
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO M55_SIRSK_HIN_TNK (KAISYA_CD, HIN_CD, SIRSK_CD, TANKA_FL, SIR_TNK_NUKI, SIR_TNK_KOMI, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, @hin, @cd, 'P', 100, 110, '9999', GETDATE(), GETDATE())",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@hin", hin), New SqlParameter("@cd", C_SIR))))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal f As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            ' Both workers are read by reflection as non-public instance properties. If a name is
            ' not found, GetProperty gives Nothing and GetValue throws instead of waiting.
            Dim busy As Boolean = New String() {"bgWorkerHyoji", "bgWorkerKousin"}.Any(
                Function(nm) CType(f.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker).IsBusy)
            ' The loop stops only when both workers are idle and the form is enabled again.
            ' Otherwise it gives up after 20 seconds without failing, and the later asserts see
            ' the unfinished state.
            If Not busy AndAlso f.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 20
    End Sub

    ''' <summary>セル（PI_Row, PI_Col）でエディタを開いて値を入れ、セルへ反映する（画面で入力して確定するのと同じ処理）</summary>
    Private Shared Sub EditCell(ByVal f As Form, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object)
        Invoke(f, "ShowEditor", PI_Row, PI_Col)
        ' The editor is read back from m_curEditor, so ShowEditor must have run first.
        Dim ed As Control = CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control)
        ' Numeric editors take a Decimal through Value; any other editor takes the value as text.
        If TypeOf ed Is Ctl_GcColorNum Then
            DirectCast(ed, Ctl_GcColorNum).Value = CDec(PI_Value)
        Else
            ed.Text = CStr(PI_Value)
        End If
        Invoke(f, "CellUpdateFromEditor")
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub F5_WritesTheAddedPriceWithTax()
        AddMasters("ZT551")
        Using f As New FRM_M55_001()
            f.Show()
            WaitIdle(f)
            Dim cd As Ctl_GcCdBox = Ctl(Of Ctl_GcCdBox)(f, "txtSirskCd")
            cd.Text = C_SIR
            ' The Validated handler is called directly, because setting Text alone does not raise
            ' it. It runs before the confirm button so the supplier is already looked up.
            Invoke(f, "txtSirskCd_Validated", cd, EventArgs.Empty)
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnKakutei").PerformClick(), Sub(t) WaitIdle(f)))
            '空きの行（最後）に商品 ZT552 と税抜単価 800
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMeisai").ActiveSheet
            ' The last row is the blank one for new entries; editing any other row would change a
            ' loaded price instead of adding one.
            Dim r As Integer = sh.RowCount - 1
            EditCell(f, r, FRM_M55_001.enmCol.HinCd, "ZT552")
            EditCell(f, r, FRM_M55_001.enmCol.SirTnkNuki, 800D)
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f)))
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT HIN_CD, SIR_TNK_NUKI, SIR_TNK_KOMI FROM M55_SIRSK_HIN_TNK WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd ORDER BY HIN_CD", ds, "M55",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        ' ZT551 keeps its seeded 100/110. ZT552, entered at 800, must come back as 880 with tax,
        ' the same 1.1 ratio as the seeded row. The format 0.## lets 800.00 compare as 800.
        Assert.Equal({"ZT551|100|110", "ZT552|800|880"}, ds.Tables("M55").Rows.Cast(Of DataRow).Select(
            Function(x) x("HIN_CD").ToString.Trim & "|" & CDec(x("SIR_TNK_NUKI")).ToString("0.##") & "|" & CDec(x("SIR_TNK_KOMI")).ToString("0.##")).ToArray)
    End Sub

    <Fact>
    Public Sub Text_WritesTheSupplierOfEachPriceRow()
        AddMasters("ZT551", "ZT552")

        Dim file As String = Path.Combine(m_dir, "m55.txt")
        Dim f As FRM_M55_001 = Nothing
        ' The form is built inside WithMessages with an empty callback, so any message shown while
        ' it starts is captured instead of blocking.
        WithMessages(Nothing, Sub() f = New FRM_M55_001(), Sub(texts)
                                                             End Sub)
        Using f
            f.Show()
            Application.DoEvents()
            'F10 と同じく出力画面に仕入先・単価区分（数量）を入れる
            Using f2 As New FRM_M55_002()
                f2.txtSirskCd.Text = C_SIR
                f2.cboTnkFl.Items.Clear()
                ' The first entry, selected below, carries P, the same TANKA_FL as the seeded
                ' prices.
                f2.cboTnkFl.AddList("数量", "P")
                f2.cboTnkFl.AddList("重量", "K")
                f2.cboTnkFl.SelectedIndex = 0
                f2.Show()
                Application.DoEvents()
                Dim cols As New List(Of MstDef.gtypMstListKoumoku)
                Invoke(f2, "CreateKoumokuList", cols)
                ' Only the first two output items are passed, and the expected header shows these
                ' are the supplier code and short name. The last slot starts empty and is then
                ' used as the assertion message, so whatever MakeTxt leaves there explains a
                ' nonzero return.
                Dim args As Object() = {cols.Take(2).ToList(), file, True, vbTab, "", ""}
                Dim rtn As Object = Nothing
                WithMessages(f2, Sub() rtn = f2.GetType().GetMethod("MakeTxt", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f2, args), Sub(texts)
                                                                                                                                              End Sub)
                Assert.True(CInt(rtn) = 0, CStr(args(5)))
            End Using
        End Using

        Dim lines As String() = IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("shift_jis"))
        ' The file holds the header plus one line per price row. Both seeded prices belong to
        ' ZT55, so the supplier line appears twice.
        Assert.Equal({"仕入先コード" & vbTab & "仕入先略名", C_SIR & vbTab & "Sup55", C_SIR & vbTab & "Sup55"}, lines)
    End Sub

End Class
