' Drives the sales entry screen FRM_D11_001 and checks what F5 and F9 write. The results are
' checked in the sales header and detail, the stock ledger R31_SOUKO_HIN, the billing table
' R12_SEIQ, and the sales log. AddMasters inserts a ZT11 customer and a stocked ZT11 product.
' StartSale takes the form into new entry, and SaveNewSale fills one line and runs F5, optionally
' choosing a slip class first. The tests read the stored rows back by SQL. Cleanup removes every
' row reachable from the ZT11 codes, with rows that depend on the sales header deleted first.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 106 売上入力（D11）：新規の売上伝票を更新（F5）で売上ヘッダ（D11_URI_HD）と明細（D12_URI_BD）に書くこと。
''' 在庫品の明細は商品の倉庫を持って受払（R31_SOUKO_HIN）から出て、得意先別単価（M54、基本データで使う）のある商品はその単価で入ること。
''' 画面は Main と同じく New FRM_D11_001 で作って表示し、得意先を入れて Enter（新規入力へ）、担当者を入れ、
''' 1行目の商品コード・売上数量・売上単価を画面のエディタから入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 得意先・商品はコード ZT11 で始まる行を作り、その得意先の売上伝票（と受払の行、得意先別単価）とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D11Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_TOK As String = "ZT11C"
    Private Const C_HIN As String = "ZT11H"

    Public Sub New()
        MyBase.New("D11", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Sales data numbers are found through D11_URI_HD, so every table keyed by them is cleared
        ' before the header itself.
        Const C_DATA As String = "(SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT11%')"
        ' Stock ledger rows go first, filtered by DEN_BNR_CD '5', the same value the stock test
        ' joins on.
        FK01.gcnnMain.RunSql("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND DEN_BNR_CD = '5' AND DATA_NO IN " & C_DATA, 0, New SqlParameter("@kai", C_KAI))
        ' D11_URI_HD is last in this list, so the subquery above still finds the data numbers
        ' while the other tables are cleared.
        For Each tbl As String In New String() {"D12_URI_BD", "DR12_URI_BD_LOG", "DR11_URI_HD_LOG", "D11_URI_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_DATA, 0, New SqlParameter("@kai", C_KAI))
        Next
        ' Receivable and billing rows are keyed by customer code, not by data number.
        For Each tbl As String In New String() {"R11_URINYUKN", "R12_SEIQ"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT11%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        ' Customer-specific prices are deleted before the product and customer they refer to.
        FK01.gcnnMain.RunSql("DELETE FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT11%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT11%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT11%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>請求先を兼ねる得意先（円・掛、得意先種別・口座種別 0、締・確定時刻あり：マスタの読込みが数値・日時に変える項目）と在庫品の商品（数量単価 P、原単価 600、課税売上 A2、倉庫 0001）を1件ずつ</summary>
    Private Shared Sub AddMasters()
        ' SIME_TIME and KAKUTEI_TIME are filled so the fields the master loader converts to dates
        ' hold values. The insert must return 0.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_YMD1, SIYO_KBN, GENKAKE_FL, SEK_PRN_FL," &
            " SEIQ_SIM_YMD, TUKA_CD, TOKSK_SYUBETU, JIDO_KOZA_SYU, SIME_TIME, KAKUTEI_TIME, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, @nm, 99, 1, 1, 1, '20261099', 'JPY', 0, 0, '1900/01/01 00:00:00', '1900/01/01 00:00:00', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK), New SqlParameter("@nm", "売上テスト得意先"))))
        ' ZAIKO_YOUHI = 1 is what makes this product post to the stock ledger. SOUKO_CD 0001 is
        ' the warehouse the detail is expected to carry.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, JUR_TANI_NM, TANKA_FL, G_TANKA_FL, ZAI_TANKA_FL, KAZEI_URICD," &
            " KAZEI_SIRCD, SOUKO_CD, ZAIKO_YOUHI, SIYO_KBN, HGEN_TNK_NUKI, HIRI_SUR, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, '個', 'kg', 'P', 'P', 'P', 'A2', 'Q2', '0001', 1, 1, 600, 1, 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "売上テスト商品"))))
    End Sub

    ''' <summary>画面を出して得意先を入れて Enter（新規入力：明細の初期行へ）、担当者を入れる</summary>
    Private Shared Sub StartSale(ByVal f As FRM_D11_001)
        f.Show()
        Application.DoEvents()
        Dim tok As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTokskCd")
        tok.Text = C_TOK
        ' Modified is set by hand because the text was assigned in code, before the private
        ' KeyDown handler is invoked with Enter.
        tok.Modified = True
        Invoke(f, "txtTokskCd_KeyDown", tok, New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
        Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
        tan.Text = "9999"
        tan.Modified = True
        ' Validating is called directly, since no focus change raises it.
        Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
    End Sub

    ''' <summary>画面で新規の売上伝票（商品 PI_Sur 個 × 1,000 円、伝区 PI_Denku：空なら初めの 510 のまま）を入れて F5：出たメッセージ</summary>
    Private Function SaveNewSale(Optional ByVal PI_Sur As Decimal = 5D, Optional ByVal PI_Denku As String = "") As List(Of String)
        Using f As New FRM_D11_001()
            StartSale(f)
            ' With an empty PI_Denku the line keeps the class the screen gave it.
            If PI_Denku <> "" Then
                '1明細目の伝区（項目3）：一覧から選ぶ
                Dim info As SpdComm2.gtypSpdInfo = CType(f.GetType().GetField("m_SpdInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SpdComm2.gtypSpdInfo)
                Invoke(f, "ShowEditor", info.Fld(3).Dan, info.Fld(3).Retu, False, False)
                Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(f, "cboEditor_Denku")
                ' Selects the list item whose Tag equals PI_Denku. First throws if no item
                ' matches, which fails the test.
                cbo.SelectedItem = cbo.Items.Cast(Of GrapeCity.Win.Editors.ListItem).First(Function(i) CStr(i.Tag) = PI_Denku)
                cbo.Modified = True
                ' Pushes the combo value into the grid cell, the same step the editor uses when it
                ' is left.
                Invoke(f, "CellUpdateFromEditor", New Object() {Nothing})
            End If
            '1明細目：商品コード（項目4）・売上数量（項目16）・売上単価（項目24）
            EnterCell(f, 4, C_HIN)
            ' For the return class 511 the caller passes -2. The comment at the return test
            ' explains the sign.
            EnterCell(f, 16, PI_Sur)
            EnterCell(f, 24, 1000D)
            ' Only the F5 messages are returned.
            Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
    End Function

    <Fact>
    Public Sub F5_NewSale_WritesHeaderAndDetail()
        AddMasters()
        Dim msgs As List(Of String) = SaveNewSale()
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.DEN_NO, H.TAN_CD, H.MNT_PG_ID, B.DENKU_CD, B.HIN_CD, B.SUR, B.TANKA, B.KIN, B.GEN_ZEIOFF" &
                                     " FROM D11_URI_HD H INNER JOIN D12_URI_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.TOKSK_CD = @cd", ds, "D11",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        Dim rows As DataRowCollection = ds.Tables("D11").Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal("9999", rows(0)("TAN_CD").ToString.Trim)
        Assert.Equal("D11", rows(0)("MNT_PG_ID").ToString.Trim)
        ' No class was chosen, so the line keeps the default 510.
        Assert.Equal("510", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal(5D, CDec(rows(0)("SUR")))
        Assert.Equal(1000D, CDec(rows(0)("TANKA")))
        Assert.Equal(5000D, CDec(rows(0)("KIN")))
        ' 3000 = 5 units × the product's cost of 600.
        Assert.Equal(3000D, CDec(rows(0)("GEN_ZEIOFF")))
        ' The message must quote the slip number that was actually stored.
        Assert.Contains("伝票No[" & rows(0)("DEN_NO").ToString.Trim & "]で登録しました。", msgs)
    End Sub

    ''' <summary>在庫品の明細は商品の倉庫 0001 を持ち、その倉庫の受払（R31_SOUKO_HIN）に出庫 -5 を書く</summary>
    <Fact>
    Public Sub F5_StockedProduct_CarriesItsWarehouseAndPostsTheStock()
        AddMasters()
        Dim msgs As List(Of String) = SaveNewSale()
        Dim ds As New DataSet
        ' The LEFT JOIN keeps the detail row even when no ledger row was written. R31's columns
        ' are then null and the check below fails with a readable value.
        FK01.gcnnMain.ExecuteAdapter("SELECT B.SOUKO_CD, R.SOUKO_CD AS R31_SOUKO, R.SUR FROM D11_URI_HD H INNER JOIN D12_URI_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " LEFT JOIN R31_SOUKO_HIN R ON R.KAISYA_CD = B.KAISYA_CD AND R.DEN_BNR_CD = '5' AND R.DATA_NO = B.DATA_NO AND R.MEI_SEQ = B.MEI_SEQ" &
                                     " WHERE H.KAISYA_CD = @kai AND H.TOKSK_CD = @cd", ds, "T", New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        Assert.True(ds.Tables("T").Rows.Count = 1, String.Join(" / ", msgs))
        Dim r As DataRow = ds.Tables("T").Rows(0)
        ' Combines the detail's warehouse, the ledger's warehouse and the ledger quantity,
        ' formatted with 0.## (for example -5.00 becomes -5). A missing ledger row yields 0001||.
        Assert.Equal("0001|0001|-5", r("SOUKO_CD").ToString.Trim & "|" & r("R31_SOUKO").ToString.Trim & "|" & If(IsDBNull(r("SUR")), "", CDec(r("SUR")).ToString("0.##")))
    End Sub

    ''' <summary>得意先別の単価（M54_TOKSK_HIN_TNK）のある商品は、その単価 1,500 が明細の売上単価（項目24）に入る</summary>
    <Fact>
    Public Sub HinCd_TakesTheCustomersPriceFromM54()
        AddMasters()
        ' The price row holds 1500 excluding tax and 1650 including tax. The assertion below
        ' expects the 1500 value.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M54_TOKSK_HIN_TNK (KAISYA_CD, TOKSK_CD, HIN_CD, TANKA_FL, KAKE_RATE, URI_TNK_NUKI, URI_TNK_KOMI, CNTER, INPMAN, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @hin, 'P', 0, 1500, 1650, 0, '9999', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK), New SqlParameter("@hin", C_HIN))))
        Using f As New FRM_D11_001()
            StartSale(f)
            EnterCell(f, 4, C_HIN)
            Dim info As SpdComm2.gtypSpdInfo = CType(f.GetType().GetField("m_SpdInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SpdComm2.gtypSpdInfo)
            ' Reads the grid cell of item 24 right after the product code is entered, before any
            ' price is typed.
            Assert.Equal(1500D, CDec(Ctl(Of FarPoint.Win.Spread.FpSpread)(f, "spd1").ActiveSheet.Cells(info.Fld(24).Dan, info.Fld(24).Retu).Value))
        End Using
    End Sub

    ''' <summary>返品（伝区 511）は数量・金額が負で入り、請求（R12_SEIQ）を減らす：税抜の売上 5,000 に返品 2,000 で請求 3,000</summary>
    <Fact>
    Public Sub F5_Return_LowersTheBilling()
        AddMasters()
        ' The first sale is 5 × 1000 = 5000, excluding tax.
        SaveNewSale()
        '伝区 511 の数量のエディタは負に限られ（売上数量の符号 -1）、打った 2 は -2 になる
        SaveNewSale(-2D, "511")
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT B.KIN FROM D11_URI_HD H INNER JOIN D12_URI_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.TOKSK_CD = @cd AND B.DENKU_CD = '511'", ds, "D12",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        ' The return's amount is -2 × 1000 = -2000.
        Assert.Equal(-2000D, CDec(ds.Tables("D12").Rows(0)("KIN")))
        ' The same DataSet is reused under a new table name. Billing is summed over the customer's
        ' billing code.
        FK01.gcnnMain.ExecuteAdapter("SELECT SUM(ZEIOFF) AS KIN FROM R12_SEIQ WHERE KAISYA_CD = @kai AND SEQSK_CD = @cd", ds, "R12",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        ' Worked case: 5000 + (-2000) = 3000 in billing, excluding tax.
        Assert.Equal(3000D, CDec(ds.Tables("R12").Rows(0)("KIN")))
    End Sub

    <Fact>
    Public Sub F9_SaleFromNoOrder_DeletesSlip()
        AddMasters()
        ' The slip to delete is created first with a normal F5 save.
        SaveNewSale()
        Dim ds As New DataSet
        Assert.Equal(0, FK01.gcnnMain.ExecuteAdapter("SELECT DATA_NO, DEN_NO FROM D11_URI_HD WHERE KAISYA_CD = @kai AND TOKSK_CD = @cd", ds, "D11",
                                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK)))
        Dim dataNo As Integer = CInt(ds.Tables("D11").Rows(0)("DATA_NO"))
        Dim msgs As List(Of String)
        ' A fresh form is opened, so deletion starts from an empty screen.
        Using f As New FRM_D11_001()
            f.Show()
            Application.DoEvents()
            '削除（F9）で伝票No を入れて Enter、更新（F5）で「はい」
            Invoke(f, "SubF9Syori")
            Dim dn As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            dn.Text = CStr(ds.Tables("D11").Rows(0)("DEN_NO"))
            dn.Modified = True
            msgs = WithMessages(f, Sub() Invoke(f, "txtDenNo_KeyDown", dn, New KeyEventArgs(Keys.Enter)), Sub(texts) Application.DoEvents())
            ' The F5 confirmation is answered Yes, and its messages are added to those from
            ' loading the slip.
            msgs.AddRange(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), DialogResult.Yes))
        End Using
        ' No message may mention 番号範囲外 at any point in the flow.
        Assert.DoesNotContain(msgs, Function(m) m IsNot Nothing AndAlso m.Contains("番号範囲外"))
        For Each tbl As String In New String() {"D11_URI_HD", "D12_URI_BD"}
            Dim dt As New DataSet
            FK01.gcnnMain.ExecuteAdapter("SELECT DATA_NO FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO = @no", dt, "T",
                                         New SqlParameter("@kai", C_KAI), New SqlParameter("@no", dataNo))
            ' Both the header and the detail rows for the data number must be gone. On failure,
            ' the collected messages are shown.
            Assert.True(dt.Tables("T").Rows.Count = 0, tbl & ": " & String.Join(" / ", msgs))
        Next
        Dim lg As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT LOG_FL FROM DR11_URI_HD_LOG WHERE KAISYA_CD = @kai AND DATA_NO = @no AND LOG_FL = @del", lg, "LOG",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@no", dataNo), New SqlParameter("@del", CInt(FKDef.genmLogKbn.Delete)))
        ' A log row flagged with the Delete value of genmLogKbn must remain for the deleted data
        ' number.
        Assert.NotEmpty(lg.Tables("LOG").Rows)
    End Sub

End Class
