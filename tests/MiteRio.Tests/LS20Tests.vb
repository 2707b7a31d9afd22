Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 077 支払予定表（LS20）：支払予定日 2026/12/01～2026/12/31 で集計（F1）すると、支払予定（R23）が支払先・予定日ごとに
''' 支払方法別の金額で出る。範囲の逆転は拒む。
''' 画面は Main と同じく New PaymentScheduleForm で作って表示する（表示が要る：xvfb-run）。行はテスト用の会社 ZT77 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS20Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT77"

    Public Sub New()
        MyBase.New("LS20", C_KAI, "ZT77", "ZTPC77", "支払予定表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,SIRSK_RM,SIHSK_CD,SIYO_KBN,CNTER", "Z77A", "支払A", "支払A", "Z77A", 1, 0)
        Ins("C03_SAIBANOYA", "DEN_BNR_CD,DEN_BNR_NM,SAIBANHOU,DATA_NO,EIQ_NO,MIN_NO,MAX_NO,SIWAKE_KBN,SIYO_KBN,CNTER", "3", "支払", 4, 0, 0, 1, 999998, 0, 1, 0)
        Ins("R23_KESAI_YOTEI", "SIHSK_CD,SIME_YMD,KAISYU_YMD,KAISYU_SYU_FL,KAISYU_KIN,CNTER", "Z77A", "20261130", "20261220", CInt(FKDef.genmKaisyuSyuFl.Furikomi), 40000D, 0)
        Ins("R23_KESAI_YOTEI", "SIHSK_CD,SIME_YMD,KAISYU_YMD,KAISYU_SYU_FL,KAISYU_KIN,CNTER", "Z77A", "20261130", "20261220", CInt(FKDef.genmKaisyuSyuFl.Genkin), 6000D, 0)
        Ins("R23_KESAI_YOTEI", "SIHSK_CD,SIME_YMD,KAISYU_YMD,KAISYU_SYU_FL,KAISYU_KIN,CNTER", "Z77A", "20261231", "20270120", CInt(FKDef.genmKaisyuSyuFl.Furikomi), 90000D, 0)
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
        For Each tbl As String In New String() {"M42_SIRSK", "R23_KESAI_YOTEI", "C03_SAIBANOYA", "C04_SAIBANKO", "D81_SHA_HD", "D82_SHA_BD", "DR81_SHA_HD_LOG", "DR82_SHA_BD_LOG", "R21_SIRSHA", "R24_SIRSHAMAE", "C16_OPERATION_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>支払予定日 2026/12 で集計（F1）し、支払予定表の明細シートを返す</summary>
    Private Shared Function Search(ByVal PI_Form As Form) As SheetView
        Ctl(Of Control)(PI_Form, "txtKikanFr").Text = "2026/12/01"
        Ctl(Of Control)(PI_Form, "txtKikanTo").Text = "2026/12/31"
        Assert.Empty(WithMessages(PI_Form, Sub() Ctl(Of Button)(PI_Form, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents()))
        Return Ctl(Of FpSpread)(PI_Form, "spdMain").ActiveSheet
    End Function

    <Fact>
    Public Sub Search_ListsThePaymentsDueInThePeriod()
        Using f As New PaymentScheduleForm()
            f.Show()
            Application.DoEvents()
            Dim sh As SheetView = Search(f)
            Dim num = Function(r As Integer, c As Integer) Decimal.Parse(sh.Cells(r, c).Text, NumberStyles.Any, CultureInfo.InvariantCulture)
            ' 12/20 の 40,000（振込）と 6,000（現金）：計 46,000。1 月の 90,000 は入らない
            Assert.Equal(2, sh.RowCount)
            Assert.Equal({"2026/12/20", "Z77A", "支払A", "2026/11/30"}, {sh.Cells(0, 2).Text, sh.Cells(0, 3).Text, sh.Cells(0, 4).Text, sh.Cells(0, 14).Text})
            Assert.Equal({46000D, 40000D, 6000D}, {num(0, 7), num(0, 8), num(0, 9)})
            Assert.EndsWith("計＊", sh.Cells(1, 3).Text)
            Assert.Equal(46000D, num(1, 7))
        End Using
    End Sub

    <Fact>
    Public Sub F5_AllSelected_WritesOnePaymentSlipPerPayeeAndDate()
        Using f As New PaymentScheduleForm()
            f.Show()
            Application.DoEvents()
            Search(f)
            Ctl(Of Button)(f, "btnAll").PerformClick()
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) Application.DoEvents(), DialogResult.Yes)
            Assert.Contains("1件の支払伝票を作成しました。", msgs)
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT DATA_NO, DEN_YMD, SIHSK_CD, TOTAL_KIN FROM D81_SHA_HD WHERE KAISYA_CD = @kai", ds, "HD", New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.ExecuteAdapter("SELECT DENKU_CD, KIN FROM D82_SHA_BD WHERE KAISYA_CD = @kai ORDER BY MEI_SEQ", ds, "BD", New SqlParameter("@kai", C_KAI))
        Assert.Equal(1, ds.Tables("HD").Rows.Count)
        Dim hd As DataRow = ds.Tables("HD").Rows(0)
        Assert.Equal({"20261220", "Z77A"}, {hd("DEN_YMD").ToString, hd("SIHSK_CD").ToString})
        Assert.Equal(46000D, CDec(hd("TOTAL_KIN")))
        ' 振込は伝区 310、現金は 312
        Assert.Equal({"310:40000", "312:6000"}, ds.Tables("BD").Rows.Cast(Of DataRow).Select(Function(r) r("DENKU_CD").ToString & ":" & CDec(r("KIN")).ToString("0")).ToArray)
    End Sub

    <Fact>
    Public Sub Search_ReversedPayeeRange_IsRefused()
        Using f As New PaymentScheduleForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSihskCdFr").Text = "Z77B"
            Ctl(Of Control)(f, "txtSihskCdTo").Text = "Z77A"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents())
            Assert.Contains("支払先の範囲指定が不正です", msgs)
            Assert.False(Ctl(Of FpSpread)(f, "spdMain").Visible)
        End Using
    End Sub
End Class
