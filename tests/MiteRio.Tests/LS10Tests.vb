' Drives the LS10 payment-closing form end to end against the database. Each test seeds month-end
' supplier ZT10 and one credit purchase through AddSupplier, fills the search fields through
' Search, then invokes the form's handlers by name and checks both the grid and the tables that
' were written. Setup and Cleanup touch only rows keyed by ZT10, data number 990010 or ZT-prefixed
' terminal IDs. The FK01 collection attribute keeps these tests from running in parallel with
' other classes that change the same FK01 globals.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 067 支払締切処理（LS10）：月締めの支払締切日で検索（F1）すると、その日が締日の支払先を締め対象の伝票数とともに出し、
''' 実行（F5）で選んだ支払先を締めて支払先マスタの支払締日（SHA_SIM_YMD）を進め、支払締切の記録（LS10_SIHA）と支払予定（R23_KESAI_YOTEI）を作ること。
''' 支払額参考（FRM_LS10_002）は支払先の締日ごとの仕入（R22_SIHA）を出すこと。仮支払締切日が支払締切日より後なら断ること。
''' 画面は New FRM_LS10_001 で作って表示し、検索ボタン・F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に月末締めの仕入先（＝支払先）ZT10 と 2026/11 締めの掛仕入（データNo 990010）を作り（支払方法は db/ の基本データの 0001 現金）、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS10Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Company 0001 also holds the base data from db/, including payment method 0001, so nothing
    ''' here may delete by company code alone.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LS10", C_KAI, "ZT10", "ZTPC10", "支払締切処理")
        ' Points the program's temporary folder at the per-test folder m_dir, so files the form
        ' writes stay out of shared locations.
        FK01.gstrMyTmpDirNm = m_dir
    End Sub

    Protected Overrides Sub Cleanup()
        ' Details are deleted before their header, and the supplier master goes last. The
        ' operation-log and active-program rows are matched with TANID LIKE 'ZT%', so they also
        ' catch rows from any other ZT terminal in company 0001.
        For Each s As String In New String() {"DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @kai AND DATA_NO = 990010",
                                              "DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZT10'",
                                              "DELETE FROM R23_KESAI_YOTEI WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZT10'",
                                              "DELETE FROM R22_SIHA WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZT10'",
                                              "DELETE FROM LS10_SIHA WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZT10'",
                                              "DELETE FROM WLS10_SIHA_SIME_2 WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZT10'",
                                              "DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZT10'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>
    ''' Seeds ZT10 as its own payee with SIME_TYPE 0 and SIME_YMD1 99, last closed at 20261099. It
    ''' also adds slip 990010, dated 20261115, for 5,000 before tax plus 500 tax; its SIME_YMD
    ''' 20261199 places it in the November close the tests run.
    ''' </summary>
    Private Shared Sub AddSupplier()
        For Each sql As String In New String() {
                "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, GENKAKE_FL, SIME_TYPE, SIME_YMD1, KAISYU_CD1, TAX_PROC_FL, TUKA_CD, SHA_SIM_YMD, CNTER, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, 'ZT10', 'ZT10', 'Ｚ締め先', 'Ｚ締め先', 1, 1, 0, 99, '0001', 1, 'JPY', '20261099', 0, GETDATE(), GETDATE())",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, SIHSK_CD, GENKAKE_FL, KEIJO_FL, TAX_PROC_FL, SIME_YMD, TUKA_CD, CNTER) VALUES (@kai, 990010, 990010, '20261115', 'ZT10', 'ZT10', 1, 1, 1, '20261199', 'JPY', 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, ZEIOFF, ZEI, CNTER) VALUES (@kai, 990010, 1, 1, '310', 5000, 5000, 500, 0)"}
            ' Each insert must return Com01Err.Ok, so a seeding failure stops the test here rather
            ' than showing up later as a wrong grid.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    ''' <summary>月締め・支払締切日 2026/11/30・仮締切日 PI_Kari・支払先 ZT10 で検索し、出たメッセージを返す</summary>
    Private Shared Function Search(ByVal PI_Form As Form, ByVal PI_Kari As String) As List(Of String)
        Ctl(Of RadioButton)(PI_Form, "radSimeType_Tuki").Checked = True
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtSimeYmd").Text = "20261130"
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtKariSimeYmd").Text = PI_Kari
        Ctl(Of Ctl_GcCdBox)(PI_Form, "txtSihskCd_Fr").Text = "ZT10"
        Ctl(Of Ctl_GcCdBox)(PI_Form, "txtSihskCd_To").Text = "ZT10"
        ' Empty message texts are dropped, so an empty list means the search raised no message.
        Return WithMessages(PI_Form, Sub() Invoke(PI_Form, "btnSearch_Click", PI_Form, EventArgs.Empty), Sub(texts) Application.DoEvents()).
            Where(Function(m) Not String.IsNullOrEmpty(m)).ToList()
    End Function

    <Fact>
    Public Sub Search_ListsTheSupplierDue_AndRunClosesIt()
        AddSupplier()
        Using f As New FRM_LS10_001()
            f.Show()
            Application.DoEvents()
            ' An empty provisional date passes the date-order check, so no message is expected.
            Assert.Empty(Search(f, ""))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            ' Collecting every trimmed cell of row 0 lets the checks find the code and the name
            ' without depending on column positions.
            Dim cells As List(Of String) = Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(0, c).Text.Trim).ToList()
            Assert.Contains("ZT10", cells)
            Assert.Contains("Ｚ締め先", cells)
            ' DialogResult.Yes is handed to WithMessages to answer the run confirmation; any
            ' non-empty message fails the test.
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) Application.DoEvents(), DialogResult.Yes).Where(Function(m) Not String.IsNullOrEmpty(m)))
        End Using
        Dim ds As New DataSet
        Assert.Equal(0, CInt(FK01.gcnnMain.ExecuteAdapter("SELECT SHA_SIM_YMD FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZT10'", ds, "M42", New SqlParameter("@kai", C_KAI))))
        ' The closing moved SHA_SIM_YMD forward one month, from the seeded 20261099 to 20261199.
        Assert.Equal("20261199", ds.Tables("M42").Rows(0)("SHA_SIM_YMD").ToString.Trim)
        Assert.Equal(0, CInt(FK01.gcnnMain.ExecuteAdapter("SELECT SIHSK_CD FROM LS10_SIHA WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZT10'", ds, "LS10", New SqlParameter("@kai", C_KAI))))
        Assert.Single(ds.Tables("LS10").Rows)
        '支払予定：締日の伝票の分を支払方法（現金・当月末）の日に
        Assert.Equal(0, CInt(FK01.gcnnMain.ExecuteAdapter("SELECT SIME_YMD, KAISYU_YMD, KAISYU_KIN FROM R23_KESAI_YOTEI WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZT10'", ds, "R23", New SqlParameter("@kai", C_KAI))))
        Dim r23 As DataRow = ds.Tables("R23").Rows.Cast(Of DataRow).Single()
        Assert.Equal("20261199", r23("SIME_YMD").ToString.Trim)
        Assert.Equal("20261199", r23("KAISYU_YMD").ToString.Trim)
        ' Only a lower bound is checked: the 5,000 before tax, whether or not the 500 tax is
        ' included.
        Assert.True(CDec(r23("KAISYU_KIN")) >= 5000D)
    End Sub

    <Fact>
    Public Sub Reference_ShowsThePurchasesOfTheClosingPeriod()
        AddSupplier()
        ' This test never runs F5, so R22_SIHA is seeded directly with the same 5,000 plus 500
        ' that the reference screen lists.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO R22_SIHA (KAISYA_CD, SIHSK_CD, SIRSK_CD, SIH_SIMYMD, DEN_BNR_CD, KEIJO_FL, DATA_NO, ZEIOFF, ZEI, CNTER) VALUES (@kai, 'ZT10', 'ZT10', '20261199', '1', 1, 990010, 5000, 500, 0)",
            0, New SqlParameter("@kai", C_KAI)))
        Dim rows As New List(Of String)
        Using f As New FRM_LS10_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, ""))
            '支払額参考の画面（モーダル）の一覧を読んで閉じる
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As FRM_LS10_002 In Application.OpenForms.OfType(Of FRM_LS10_002).ToList()
                            ' Tag marks a form that has already been read, so ticks arriving
                            ' before the close takes effect do not add its rows twice.
                            If Not frm.Visible OrElse frm.Tag IsNot Nothing Then Continue For
                            frm.Tag = "done"
                            Dim sh As SheetView = Ctl(Of FpSpread)(frm, "spd1").ActiveSheet
                            For r As Integer = 0 To sh.RowCount - 1
                                rows.Add(String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text.Trim)))
                            Next
                            ' BeginInvoke runs the close after the tick handler returns, which
                            ' lets the blocked modal call return and the Using block end.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                Invoke(f, "btnSankou_Click", f, EventArgs.Empty)
            End Using
        End Using
        '締日 2026/11/30：前回残 0、支払 0、仕入 5,500（税抜 5,000 + 税 500）
        Dim row As String = Assert.Single(rows)
        Assert.StartsWith("2026/11/30|0|0|0|5,500|", row)
    End Sub

    <Fact>
    Public Sub Search_RefusesAProvisionalDateAfterTheClosingDate()
        ' No supplier is seeded, because the provisional date 20261201 falls after the closing
        ' date 20261130 that Search fills in.
        Using f As New FRM_LS10_001()
            f.Show()
            Application.DoEvents()
            Assert.Contains("仮支払締切日には支払締切日以前の日付を入力して下さい。", Search(f, "20261201"))
        End Using
    End Sub

End Class
