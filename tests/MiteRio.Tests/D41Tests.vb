' Tests InventoryEntryForm on new receipt slips for warehouse ZS41 and products whose codes start
' with ZH41. Each test seeds masters, opens the form and enters the warehouse and detail lines by
' calling handlers through reflection. It then checks either the header and detail rows written by
' F5 or the sheet values after a cost reset. OpenReceipt and AddLine share the same entry
' sequence. Cleanup removes detail and log rows before the headers, because it finds their DATA_NO
' through the header table.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 110 入出庫入力（D41）：新規の入庫伝票を更新（F5）で入出庫ヘッダ（D41_NYUSYU_HD）と明細（D42_NYUSYU_BD）に書くこと。
''' 画面は Main と同じく New InventoryEntryForm で作って表示し（新規・処理区分＝入庫処理）、入庫倉庫を入れて Enter（明細入力へ）、
''' 1行目に商品コードと数量を入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 倉庫 ZS41・商品 ZH41（と ZH41 で始まる商品）を作り、その倉庫の入出庫伝票とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D41Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_SOUKO As String = "ZS41"
    Private Const C_HIN As String = "ZH41"

    Public Sub New()
        MyBase.New("D41", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Selects the slips whose receiving warehouse is ZS41, so every statement that uses it
        ' must run before the D41_NYUSYU_HD delete.
        Const C_DATA As String = "(SELECT DATA_NO FROM D41_NYUSYU_HD WHERE KAISYA_CD = @kai AND NYUSOUKO_CD = @souko)"
        For Each sql As String In New String() {
                "DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = @souko",
                "DELETE FROM DR42_NYUSYU_BD_LOG WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_DATA,
                "DELETE FROM DR41_NYUSYU_HD_LOG WHERE KAISYA_CD = @kai AND NYUSOUKO_CD = @souko",
                "DELETE FROM D42_NYUSYU_BD WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_DATA,
                "DELETE FROM D41_NYUSYU_HD WHERE KAISYA_CD = @kai AND NYUSOUKO_CD = @souko",
                "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND LEFT(HIN_CD, 4) = @hin",
                "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = @souko"}
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO), New SqlParameter("@hin", C_HIN))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>倉庫1件と在庫管理する商品1件（標準原価 100、単位 個）</summary>
    Private Shared Sub AddMasters()
        Dim kai As New SqlParameter("@kai", C_KAI)
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN, TRK_YMD, MNT_YMD) VALUES (@kai, @cd, @nm, @nm, 1, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SOUKO), New SqlParameter("@nm", "入出庫テスト倉庫"))))
        ' Standard cost 100 is the unit price expected in the written detail.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, LOT_FL, GENKA_HOU, SIYO_KBN, TANI_NM, HGEN_TNK_NUKI, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, 1, 0, 0, 1, @tani, 100, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "入出庫テスト商品"), New SqlParameter("@tani", "個"))))
    End Sub

    ''' <summary>電区 711（入庫）の数量符号</summary>
    Private Shared Function SurFugo711() As Decimal
        ' Reads the sign from the database so that the assertions hold whatever sign category 711
        ' carries; it throws if the row is missing.
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SUR_FUGO FROM C06_DENKU WHERE KAISYA_CD = @kai AND DENKU_CD = '711'", ds, "C06", New SqlParameter("@kai", C_KAI))
        Return CDec(ds.Tables("C06").Rows(0)("SUR_FUGO"))
    End Function

    ''' <summary>画面のメンバー（デザイナの WithEvents メンバーやフィールド）</summary>
    Private Shared Function Member(Of T)(ByVal PI_Form As Form, ByVal PI_Name As String) As T
        ' Tries the property first, because designer WithEvents members are properties, then a
        ' non-public instance field; if neither exists, it throws.
        Dim pi As PropertyInfo = PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If pi IsNot Nothing Then Return CType(pi.GetValue(PI_Form), T)
        Return CType(PI_Form.GetType().GetField(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), T)
    End Function

    <Fact>
    Public Sub F5_NewReceiptSlip_WritesHeaderAndDetail()
        AddMasters()
        Dim msgs As List(Of String)
        Using f As New InventoryEntryForm()
            f.Show()
            Application.DoEvents()
            '新規の処理区分は入庫処理（711）
            Assert.Equal("711", CStr(Member(Of Ctl_GcColorCombo)(f, "cboSyoriKbn").SelectedItem.Tag))
            '入庫倉庫を入れて Enter：明細入力へ
            Dim souko As Ctl_GcColorText = Member(Of Ctl_GcColorText)(f, "txtNyuSoukoCd")
            souko.Text = C_SOUKO
            souko.Modified = True
            Invoke(f, "txtNyuSoukoCd_KeyDown", souko, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            '1行目（2段）：商品コードを入れたときの処理、数量を入れたときの処理
            Dim sh As SheetView = Member(Of SheetView)(f, "spd1_Main")
            ' The lookup must succeed (0) and fills FK02.gusrFK02_Hin for the handler that
            ' follows.
            Assert.Equal(0, FK02.FK02_Search_Hin(C_HIN, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0))
            sh.Cells(0, 2).Text = C_HIN
            Invoke(f, "SpdInput_On_HinCd_Input", 0, FK02.gusrFK02_Hin, True)
            '数量は電区 711 の数量符号（C06_DENKU.SUR_FUGO）付きで入る（画面の数量エディタと同じ）
            sh.Cells(1, 9).Value = 5D * SurFugo711()
            Invoke(f, "SpdInput_On_Sur", 0, True)
            ' Only the message texts are kept; the form is disposed before the database is read.
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        '登録した伝票No の知らせのみ
        Assert.Single(msgs.Where(Function(m) m IsNot Nothing AndAlso m.StartsWith("登録した伝票No")))
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(
            "SELECT H.DENKU_CD, H.IN_YMD, H.MNT_PG_ID, B.HIN_CD, B.SUR, B.TANKA, B.KIN FROM D41_NYUSYU_HD AS H" &
            " INNER JOIN D42_NYUSYU_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
            " WHERE H.KAISYA_CD = @kai AND H.NYUSOUKO_CD = @souko", ds, "D41", New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO)))
        Dim rows As DataRowCollection = ds.Tables("D41").Rows
        ' One joined row means one header with one detail for ZS41.
        Assert.Equal(1, rows.Count)
        Assert.Equal("711", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal("D41", rows(0)("MNT_PG_ID").ToString.Trim)
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal(100D, CDec(rows(0)("TANKA")))
        Assert.Equal(5D * SurFugo711(), CDec(rows(0)("SUR")))
        ' The amount is quantity × unit price, 5 × sign × 100 = 500 × sign.
        Assert.Equal(500D * SurFugo711(), CDec(rows(0)("KIN")))
    End Sub

    ''' <summary>商品1件（在庫管理する、単位 個、単位重量 3、標準原価 100）：原価方法・ロット区分・金額端数処理・在庫単価を指定</summary>
    Private Shared Sub AddHin(ByVal PI_Cd As String, ByVal PI_GenkaHou As Integer, ByVal PI_LotFl As Integer, ByVal PI_KngHsuFl As Integer, ByVal PI_ZaikoTnk As Decimal)
        ' The name columns take the code itself. TANI_JUR 3 and standard cost 100 are fixed, and
        ' the stock unit price comes from PI_ZaikoTnk.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, LOT_FL, GENKA_HOU, KNG_HSU_FL, TANI_JUR, SIYO_KBN, TANI_NM, HGEN_TNK_NUKI, ZAIKO_TNK_NUKI, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @cd, 1, @lot, @hou, @hsu, 3, 1, @tani, 100, @zai, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", PI_Cd), New SqlParameter("@lot", PI_LotFl), New SqlParameter("@hou", PI_GenkaHou),
            New SqlParameter("@hsu", PI_KngHsuFl), New SqlParameter("@tani", "個"), New SqlParameter("@zai", PI_ZaikoTnk))))
    End Sub

    ''' <summary>新規の入庫伝票を Main と同じく開き、入庫倉庫を入れて Enter（明細入力へ）</summary>
    Private Shared Function OpenReceipt() As InventoryEntryForm
        ' The caller owns the returned form and must dispose it, as the Using blocks do.
        Dim f As New InventoryEntryForm()
        f.Show()
        Application.DoEvents()
        Dim souko As Ctl_GcColorText = Member(Of Ctl_GcColorText)(f, "txtNyuSoukoCd")
        souko.Text = C_SOUKO
        souko.Modified = True
        Invoke(f, "txtNyuSoukoCd_KeyDown", souko, New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>明細 PI_Line（2段）に商品コードを入れたときの処理、数量 1 を入れたときの処理</summary>
    Private Shared Sub AddLine(ByVal PI_Form As InventoryEntryForm, ByVal PI_Line As Integer, ByVal PI_Hin As String)
        Dim sh As SheetView = Member(Of SheetView)(PI_Form, "spd1_Main")
        Assert.Equal(0, FK02.FK02_Search_Hin(PI_Hin, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0))
        sh.Cells(PI_Line * 2, 2).Text = PI_Hin
        Invoke(PI_Form, "SpdInput_On_HinCd_Input", PI_Line * 2, FK02.gusrFK02_Hin, True)
        ' The quantity is 1 carrying category 711's sign.
        sh.Cells(PI_Line * 2 + 1, 9).Value = SurFugo711()
        Invoke(PI_Form, "SpdInput_On_Sur", PI_Line * 2, True)
    End Sub

    <Fact>
    Public Sub CostDateChange_LeavesLotCostLineAndTypedAmount()
        AddMasters()
        ' Three costing methods: last purchase with stock price 70, lot with lot flag 1 and stock
        ' price 0, and the standard-cost product from AddMasters.
        AddHin(C_HIN & "S", FKDef.genmGenkaHou.LastSir, 0, 0, 70D)
        AddHin(C_HIN & "L", FKDef.genmGenkaHou.Lot, 1, 0, 0D)
        Using f As InventoryEntryForm = OpenReceipt()
            Dim sh As SheetView = Member(Of SheetView)(f, "spd1_Main")
            AddLine(f, 0, C_HIN & "S")
            AddLine(f, 1, C_HIN & "L")
            AddLine(f, 2, C_HIN)
            '1行目の単価を 80 に、3行目（標準原価）の金額を 95 に打ち替える
            sh.Cells(1, 11).Value = 80D
            Invoke(f, "SpdInput_On_Tanka", 0, True)
            sh.Cells(5, 12).Value = 95D
            '原価の基準日が変わった：全明細の原価単価を入れ直す
            Invoke(f, "ResetGentanka_AllLine", "20260401")
            Assert.Equal(70D, CDec(sh.Cells(1, 11).Value))
            Assert.Equal(0D, CDec(sh.Cells(3, 11).Value))
            Assert.Equal(95D, CDec(sh.Cells(5, 12).Value))
        End Using
    End Sub

    <Fact>
    Public Sub F5_RoundsWeightPriceByTheLinesItem()
        AddMasters()
        ' Standard-cost product with amount rounding set to Up and stock price 0.
        AddHin(C_HIN & "U", FKDef.genmGenkaHou.StandardCost, 0, FKDef.genmKngHsuFl.Up, 0D)
        Using f As InventoryEntryForm = OpenReceipt()
            AddLine(f, 0, C_HIN & "U")
            Assert.Single(WithMessages(f, Sub() Invoke(f, "SubF5Syori")).Where(Function(m) m IsNot Nothing AndAlso m.StartsWith("登録した伝票No")))
        End Using
        '重量単価＝金額 100 ÷ 重量 3 を、その行の商品の金額端数処理（切り上げ）で
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(
            "SELECT B.TANKA_JUR FROM D42_NYUSYU_BD AS B INNER JOIN D41_NYUSYU_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.DATA_NO = B.DATA_NO" &
            " WHERE H.KAISYA_CD = @kai AND H.NYUSOUKO_CD = @souko", ds, "D42", New SqlParameter("@kai", C_KAI), New SqlParameter("@souko", C_SOUKO)))
        ' 100 ÷ 3 = 33.333…, which rounded up to two decimals is 33.34; rounding down would give
        ' 33.33.
        Assert.Equal(33.34D, CDec(ds.Tables("D42").Rows(0)("TANKA_JUR")))
    End Sub

End Class
