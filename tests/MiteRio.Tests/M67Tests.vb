' Seeds a currency ZTU with 3 price decimals, two products and one price row, then opens
' FRM_M67_001 for company 0001. The test fills the currency and product range and runs the form's
' private SubModeKakutei. It waits on the display worker, then checks the rows and the cell style
' of the foreign-price column. Cleanup deletes the price rows, the currency, the ZM products and
' the ZT operator rows.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 034 通貨別単価登録（M67）：通貨を入れて表示（確定）すると、その通貨の商品ごとの単価が一覧に出て、外貨単価の列が
''' 通貨の単価桁数で表されること。画面は Main と同じく New FRM_M67_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001・担当者 9999。通貨 ZTU（単価3桁）、商品 ZM1・ZM2（ZM1 に単価あり）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M67Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Company code used for every insert and delete of the test.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M67", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' The kai parameter is passed to only one statement; every other delete builds its own
        ' SqlParameter.
        Dim kai As New SqlParameter("@kai", C_KAI)
        ' Price rows are deleted before the currency and products they refer to.
        FK01.gcnnMain.RunSql("DELETE FROM M67_TUKA_TNK WHERE KAISYA_CD = @kai AND TUKA_CD = 'ZTU'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M65_TUKA WHERE KAISYA_CD = @kai AND TUKA_CD = 'ZTU'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZM%'", 0, kai)
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Hyoji_Currency_ListsPricesWithItsDecimals()
        ' TANKA_KETA is 3 while KIN_KETA is 2, so a column showing 3 decimals must be following
        ' the price digits.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M65_TUKA (KAISYA_CD, TUKA_CD, TUKA_NM, TUKA_KIGO, KIN_KETA, TANKA_KETA, CNTER, INPMAN, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 'ZTU', 'テスト通貨', '$', 2, 3, 0, '9999', GETDATE(), GETDATE())", 0, New SqlParameter("@kai", C_KAI))))
        For Each cd As String In New String() {"ZM1", "ZM2"}
            ' Both products use JPY as their own currency, so they reach the ZTU list only through
            ' the entered currency and code range.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, JUR_TANI_NM, TANKA_FL, G_TANKA_FL, ZAI_TANKA_FL, KAZEI_URICD," &
                " KAZEI_SIRCD, SOUKO_CD, SIYO_KBN, HGEN_TNK_NUKI, HIRI_SUR, TUKA_CD, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @cd, @cd, @cd, '個', 'kg', 'P', 'P', 'P', 'A2', 'Q2', '0001', 1, 600, 1, 'JPY', GETDATE(), GETDATE())",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", cd))))
        Next
        ' Only ZM1 gets a ZTU price; 12.345 needs all three decimals to display exactly.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M67_TUKA_TNK (KAISYA_CD, HIN_CD, TUKA_CD, URI_SUR_TNK, SIR_SUR_TNK, CNTER, INPMAN, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 'ZM1', 'ZTU', 12.345, 6.5, 0, '9999', GETDATE(), GETDATE())", 0, New SqlParameter("@kai", C_KAI))))

        Using f As New FRM_M67_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcCdBox)(f, "txtTukaCd").Text = "ZTU"
            Ctl(Of Ctl_GcCdBox)(f, "txtHinCd_Fr").Text = "ZM1"
            Ctl(Of Ctl_GcCdBox)(f, "txtHinCd_To").Text = "ZM2"
            ' The worker is fetched once before the call, so the wait below polls this same
            ' instance.
            Dim bw = CType(f.GetType().GetProperty("bgWorkerHyoji", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
            Dim texts As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubModeKakutei"),
                Sub(t)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    ' Waits until the display worker is idle and the form enabled, for at most 30
                    ' seconds and without failing on timeout.
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                        Application.DoEvents()
                    Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 30
                End Sub)
            Assert.Empty(texts)

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMeisai").ActiveSheet
            ' ZM2 has no price row yet is still listed, giving 2 rows in code order.
            Assert.Equal(2, sh.RowCount)
            Assert.Equal("ZM1", sh.Cells(0, FRM_M67_001.enmCol.HinCd).Text)
            ' The stored 12.345 must come back unrounded from the cell value.
            Assert.Equal(12.345D, CDec(sh.Cells(0, FRM_M67_001.enmCol.UriSurTnk).Value))
            Assert.Equal("ZM2", sh.Cells(1, FRM_M67_001.enmCol.HinCd).Text)
            '外貨単価の列はシートから見つかるスプレッドの名前付きスタイルで、通貨の単価桁数（3）
            Dim ct = CType(sh.NamedStyles.Find(sh.Cells(0, FRM_M67_001.enmCol.UriSurTnk).StyleName).CellType, CellType.CurrencyCellType)
            ' 3 matches TANKA_KETA of ZTU, not its KIN_KETA of 2.
            Assert.Equal(3, ct.DecimalPlaces)
        End Using
    End Sub

End Class
