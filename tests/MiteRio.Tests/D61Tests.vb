' Tests the production slip form. Each test seeds a warehouse, a finished product and one
' component linked by a bill of materials, then drives the form's private handlers by name.
' EnterProduct is the shared first step: it shows the form and enters the finished-product code,
' so the component lines are built from the bill. Each test then either saves with F5 and checks
' stock movements, reopens the saved slip with F8, or changes a master value and revalidates the
' start date. Run and Cleanup bind the same company and warehouse parameters, and Cleanup deletes
' child rows before the rows their subqueries depend on.
Option Explicit On

Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 112 生産入力（D61）：部品構成のある完成品の生産伝票を更新（F5）で書き、完成品は入庫、部材（伝区 A11）は出庫として
''' 在庫（R31_SOUKO_HIN）が動くこと。画面は Main と同じく New ProductionInputForm で作って表示し、完成品コードを入れて Enter
''' （構成から部材の明細を作る）、F5 の処理を呼ぶ（表示が要る：xvfb-run）。SQL Server の代替と db/ の基本データが前提。
''' 会社 0001・担当者 9999（基本データで「倉庫を使う」）で、倉庫 ZS61・完成品 ZH61K・部材 ZH61B（1個に2個）を作り、その生産伝票とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D61Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_SOUKO As String = "ZS61"

    Public Sub New()
        MyBase.New("D61", C_KAI)
    End Sub

    ''' <summary>
    ''' Every seed statement must report 0 from RunSql, so a failed insert ends the test at setup.
    ''' </summary>
    Private Shared Sub Run(ByVal PI_Sql As String)
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO))))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Slips are found through the finished product. The body and log deletes that use this
        ' subquery therefore run before the header delete.
        Const C_DATA As String = "(SELECT DATA_NO FROM D61_PRD_HD WHERE KAISYA_CD = @kai AND KANSEIHIN_CD = 'ZH61K')"
        For Each sql As String In New String() {
                "DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = @souko",
                "DELETE FROM DR62_PRD_BD_LOG WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_DATA,
                "DELETE FROM DR61_PRD_HD_LOG WHERE KAISYA_CD = @kai AND KANSEIHIN_CD = 'ZH61K'",
                "DELETE FROM D62_PRD_BD WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_DATA,
                "DELETE FROM D61_PRD_HD WHERE KAISYA_CD = @kai AND KANSEIHIN_CD = 'ZH61K'",
                "DELETE FROM M59_KOUSEI_BD WHERE KAISYA_CD = @kai AND KANSEIHIN_CD = 'ZH61K'",
                "DELETE FROM M59_KOUSEI_HD WHERE KAISYA_CD = @kai AND KANSEIHIN_CD = 'ZH61K'",
                "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD IN ('ZH61K', 'ZH61B')",
                "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = @souko"}
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Sub AddMasters()
        Run("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN) VALUES (@kai, @souko, N'生産倉庫', N'生産倉庫', 1)")
        ' The finished product is marked with KOUSEI_FL 1 and a standard cost of 300. The
        ' component below is costed at 100, the value the repricing test later raises to 150.
        Run("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, KOUSEI_FL, ZAIKO_YOUHI, SOUKO_CD, SIYO_KBN, TANI_NM, HGEN_TNK_NUKI)" &
            " VALUES (@kai, 'ZH61K', N'完成品', N'完成品', 1, 1, @souko, 1, N'個', 300)")
        Run("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, KOUSEI_FL, ZAIKO_YOUHI, SOUKO_CD, SIYO_KBN, TANI_NM, HGEN_TNK_NUKI, G_TANKA_FL)" &
            " VALUES (@kai, 'ZH61B', N'部材', N'部材', 0, 1, @souko, 1, N'個', 100, 'P')")
        Run("INSERT INTO M59_KOUSEI_HD (KAISYA_CD, KANSEIHIN_CD, KOUSEI_FL) VALUES (@kai, 'ZH61K', 1)")
        ' The single bill line takes 2 units of ZH61B per finished product.
        Run("INSERT INTO M59_KOUSEI_BD (KAISYA_CD, KANSEIHIN_CD, LINE_NO, HIN_CD, SUR, JUR, IRI_SUR, CASE_SUR, KOUSEI_FL) VALUES (@kai, 'ZH61K', 1, 'ZH61B', 2, 0, 0, 0, 1)")
    End Sub

    ''' <summary>完成品 ZH61K を入れて Enter（構成から部材の明細を作る）</summary>
    Private Shared Sub EnterProduct(ByVal f As ProductionInputForm)
        f.Show()
        Application.DoEvents()
        Dim cd As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtKanseihinCd")
        cd.Text = "ZH61K"
        ' Modified is set by hand after the code assignment, because the Enter handler is called
        ' directly instead of through typing.
        cd.Modified = True
        Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "txtKanseihinCd_KeyDown", cd, New KeyEventArgs(Keys.Enter)), Sub(t) Application.DoEvents())
        ' Blank entries are ignored. Any real message while building the lines fails every test
        ' that uses this step.
        Assert.Empty(msgs.Where(Function(m) Not String.IsNullOrEmpty(m)))
    End Sub

    <Fact>
    Public Sub F5_ProductWithBillOfMaterials_SavesSlipAndMovesStock()
        AddMasters()
        Dim msgs As List(Of String)
        Using f As New ProductionInputForm()
            EnterProduct(f)
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        ' Only messages containing 失敗 fail the test; other notices during F5 are allowed.
        Assert.Empty(msgs.Where(Function(m) Not String.IsNullOrEmpty(m) AndAlso m.Contains("失敗")))
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(
            "SELECT R.HIN_CD, R.DENKU_CD, R.SUR FROM R31_SOUKO_HIN AS R WHERE R.KAISYA_CD = @kai AND R.SOUKO_CD = @souko ORDER BY R.HIN_CD", ds, "R31", New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO)))
        Dim rows As DataRowCollection = ds.Tables("R31").Rows
        ' There is one stock row per item: the component moves out and the finished product moves
        ' in.
        Assert.Equal(2, rows.Count)
        Assert.Equal("ZH61B", rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal("A11", rows(0)("DENKU_CD").ToString.Trim)
        ' The test never sets a quantity. The saved +1 finished unit therefore takes the component
        ' out as 1 × 2 = −2 under DENKU A11.
        Assert.Equal(-2D, CDec(rows(0)("SUR")))
        Assert.Equal("ZH61K", rows(1)("HIN_CD").ToString.Trim)
        Assert.Equal(1D, CDec(rows(1)("SUR")))
    End Sub

    ''' <summary>完成品を使用しない（SIYO_KBN 0）にしたあとでも、その生産伝票を修正（F8）で呼び出せる</summary>
    <Fact>
    Public Sub F8_ProductSetOutOfUse_OpensSlip()
        AddMasters()
        Dim msgs As List(Of String)
        Using f As New ProductionInputForm()
            EnterProduct(f)
            ' Messages from this first save are not checked; the test only needs the slip to
            ' exist.
            WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
            ' Marking the product out of use after saving makes the reopen run against a product
            ' that is no longer in use.
            Run("UPDATE M52_HIN SET SIYO_KBN = 0 WHERE KAISYA_CD = @kai AND HIN_CD = 'ZH61K'")
            Dim ds As New DataSet
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter("SELECT DEN_NO FROM D61_PRD_HD WHERE KAISYA_CD = @kai AND KANSEIHIN_CD = 'ZH61K'", ds, "D61", New SqlParameter("@kai", C_KAI)))
            ' F8 puts the form into correcting an existing slip before the slip number is entered.
            Invoke(f, "SubF8Syori")
            Dim no As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            no.Text = ds.Tables("D61").Rows(0)("DEN_NO").ToString.Trim
            no.Modified = True
            msgs = WithMessages(f, Sub() Invoke(f, "txtDenNo_KeyDown", no, New KeyEventArgs(Keys.Enter)), Sub(t) Application.DoEvents())
        End Using
        ' No non-blank message means the slip loaded without a complaint about the unused product.
        Assert.Empty(msgs.Where(Function(m) Not String.IsNullOrEmpty(m)))
    End Sub

    ''' <summary>部材の標準原価を 100 から 150 に変えてから生産開始日を変えると、部材の明細の単価が 150、金額が 300 になる</summary>
    <Fact>
    Public Sub StartYmdChanged_RepricesComponentLine()
        AddMasters()
        Using f As New ProductionInputForm()
            EnterProduct(f)
            ' The cost changes only after the lines were built. The line shows 150 only if the
            ' start-date handler reads the master again.
            Run("UPDATE M52_HIN SET HGEN_TNK_NUKI = 150 WHERE KAISYA_CD = @kai AND HIN_CD = 'ZH61B'")
            Dim ymd As Ctl_GcColorDate = Ctl(Of Ctl_GcColorDate)(f, "txtStartYmd")
            ymd.Value = Date.Today.AddDays(-1)
            ymd.Modified = True
            ' The Validated handler is called directly, with Modified raised, standing in for
            ' leaving the date field.
            Invoke(f, "txtStartYmd_Validated", ymd, EventArgs.Empty)
            Dim info As SpdComm2.gtypSpdInfo = CType(f.GetType().GetField("m_SpdInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SpdComm2.gtypSpdInfo)
            ' Fld(16) and Fld(17) are read at the first record's row offsets: unit price 150, and
            ' amount 2 × 150 = 300.
            Assert.Equal(150D, SpdComm.GetCellValue_Decimal(f.spd1_Main, info.Fld(16).Dan, info.Fld(16).Retu))
            Assert.Equal(300D, SpdComm.GetCellValue_Decimal(f.spd1_Main, info.Fld(17).Dan, info.Fld(17).Retu))
        End Using
    End Sub

End Class
