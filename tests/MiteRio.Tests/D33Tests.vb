' Tests the import/export expense form (D33), which spreads expense amounts over an existing
' purchase slip. The target purchase is always made through the purchase form (D31) itself, by
' AddPurchaseThroughD31. Each test enters supplier, target slip number, expense rows and staff
' through the form's handlers, then reads D31_SIR_HD, D34_HAIFU, D32_SIR_BD and R23_KESAI_YOTEI to
' check what F5 saved. Validate pairs a Validating call with DoEvents. TanCdF4 answers the staff
' pick-list through a polling timer, and global settings changed by a test are restored in
' Finally. Cleanup removes the expense slips, the purchase slips, their allocation and ledger
' rows, and the masters, all found through codes starting with ZT33.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 109 輸出入経費入力（D33）：仕入入力（D31）で入れた仕入伝票に経費2行を配賦すること。
''' 画面は Main と同じく New FRM_D33_001 で作って表示し、仕入先を入れて Enter（明細入力へ）、配賦先仕入伝票No・経費の商品と金額を入れて
''' 画面の Validating を呼び、再配賦ボタンを押して F5 の処理を呼ぶ（表示が要る：xvfb-run）。保存した伝票は修正（F8）で伝票Noを入れて
''' 離れる（Validating）だけで開く。配賦先の仕入伝票は D31 の画面で作る。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、仕入先・商品はコード ZT33 で始まる行を作り、
''' その仕入先の伝票（と配賦・受払の行）とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D33Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' All created codes start with ZT33 and are matched by LIKE 'ZT33%' in Cleanup.
    ''' </summary>
    Private Const C_KAI As String = "0001"
    Private Const C_SIR As String = "ZT33A"
    Private Const C_HIN As String = "ZT33H"
    Private Const C_KEI As String = "ZT33K"

    Public Sub New()
        MyBase.New("D33", C_KAI)
    End Sub

    ''' <summary>
    ''' Allocation rows are matched on both DATA_NO and MOTO_DATA_NO, since each row points at a
    ''' purchase detail and also at an expense slip. They and the other child rows have to go before
    ''' the headers that C_MINE reads.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        Const C_MINE As String = "(SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT33%')"
        FK01.gcnnMain.RunSql("DELETE FROM D34_HAIFU WHERE KAISYA_CD = @kai AND (DATA_NO IN " & C_MINE & " OR MOTO_DATA_NO IN " & C_MINE & ")", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"R21_SIRSHA", "R22_SIHA", "R24_SIRSHAMAE", "R31_SOUKO_HIN", "R33_LOT"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DEN_BNR_CD = '1' AND DATA_NO IN " & C_MINE, 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"R23_KESAI_YOTEI", "DR32_SIR_BD_LOG", "DR31_SIR_HD_LOG", "D32_SIR_BD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_MINE, 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT33%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT33%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT33%'", 0, New SqlParameter("@kai", C_KAI))
        ' Staff, department and office rows are created only by the F4 tests. They are deleted
        ' after the slips that may name them.
        FK01.gcnnMain.RunSql("DELETE FROM M29_TANTO WHERE KAISYA_CD = @kai AND TAN_CD LIKE 'ZT33%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M28_BUKA WHERE KAISYA_CD = @kai AND BUKA_CD LIKE 'ZT33%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M20_JIGYOUSYO WHERE KAISYA_CD = @kai AND JIGYOU_CD LIKE 'ZT33%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>仕入先（掛・月末締・円）と商品（仕入する品と経費の品）</summary>
    Private Shared Sub AddMasters()
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, SIME_YMD1, OYA_FL, GENKAKE_FL, TAX_PROC_FL, TUKA_CD, SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, @nm, 1, 99, 1, 1, 0, 'JPY', '0', '0', '0', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR), New SqlParameter("@nm", "経費テスト仕入先"))))
        ' The purchased product and the expense product get identical attributes. Only the code
        ' and the name differ.
        For Each cd As String In New String() {C_HIN, C_KEI}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, KAZEI_SIRCD, KAZEI_URICD, HIRI_SUR, SIYO_KBN, TANI_NM, JUR_TANI_NM, G_TANKA_FL, TUKA_CD, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @cd, @nm, @nm, 'Q2', 'A2', 1, 1, '個', 'kg', 'P', 'JPY', GETDATE(), GETDATE())",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", cd), New SqlParameter("@nm", "経費テスト" & cd))))
        Next
    End Sub

    ''' <summary>D31 の画面で仕入伝票（商品 10 個 × 500 円）を作り、その伝票No</summary>
    Private Function AddPurchaseThroughD31() As Integer
        ' These are the same steps as StartPurchase and EnterHin in D31Tests: supplier with Enter,
        ' staff, product, then quantity and price, each followed by its handler.
        Using f As New FRM_D31_001()
            f.Show()
            Application.DoEvents()
            Dim sir As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirskCd")
            sir.Text = C_SIR
            sir.Modified = True
            Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
            tan.Text = "9999"
            tan.Modified = True
            Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            sh.Cells(0, 3).Value = C_HIN
            Assert.Equal(0, FK02.FK02_Search_Hin(C_HIN, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0))
            Invoke(f, "SpdInput_On_HinCd_Input", 0, FK02.gusrFK02_Hin, True)
            sh.Cells(1, 10).Value = 10D
            Invoke(f, "SpdInput_On_Sur", 0, True)
            sh.Cells(1, 13).Value = 500D
            Invoke(f, "SpdInput_On_Tanka", 0, True)
            ' The messages are not checked. A failed save shows up as the header query returning
            ' no row.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        Dim ds As New DataSet
        Assert.Equal(0, FK01.gcnnMain.ExecuteAdapter("SELECT DEN_NO FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", ds, "D31",
                                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR)))
        ' Rows(0) is taken as the only slip, because the expense slip for this supplier has not
        ' been created yet.
        Return CInt(ds.Tables("D31").Rows(0)("DEN_NO"))
    End Function

    ''' <summary>
    ''' Each call gets a fresh CancelEventArgs, and the handler's cancel result is not read.
    ''' DoEvents lets anything the handler posted run before the next step.
    ''' </summary>
    Private Shared Sub Validate(ByVal PI_Form As Form, ByVal PI_Handler As String, ByVal PI_Ctl As Control)
        Invoke(PI_Form, PI_Handler, PI_Ctl, New CancelEventArgs())
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub F5_ExpensesSpreadOverPurchase_ThenOpensByNumber()
        AddMasters()
        Dim sirDenNo As Integer = AddPurchaseThroughD31()
        Dim msgs As List(Of String)
        Using f As New FRM_D33_001()
            f.Show()
            Application.DoEvents()
            Dim sir As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirskCd")
            sir.Text = C_SIR
            sir.Modified = True
            Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            '配賦先仕入伝票No を入れて離れる：明細（配賦先の仕入明細）が出る
            Dim sdn As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirDenNo")
            sdn.Text = CStr(sirDenNo)
            sdn.Modified = True
            Validate(f, "txtSirDenNo_Validating", sdn)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            ' A non-zero row count shows that the target slip's details were loaded.
            Assert.NotEqual(0, sh.RowCount)
            '経費2行：関税 1,000 と諸経費 500。合計は金額を離れるたびに変わる
            For i As Integer = 1 To 2
                Dim hin As Ctl_GcCdBox = Ctl(Of Ctl_GcCdBox)(f, "txtHinCd_" & i)
                hin.Text = C_KEI
                hin.Modified = True
                Validate(f, "txtHinCd_1_Validating", hin)
            Next
            Dim kin1 As Ctl_GcColorNum = Ctl(Of Ctl_GcColorNum)(f, "txtKin_1")
            kin1.Value = 1000D
            kin1.Modified = True
            Validate(f, "txtKin_1_Validating", kin1)
            ' Right after row 1 the total already shows 1,000, so totals change on each amount
            ' validation and not only on save.
            Assert.Equal("1,000", Ctl(Of Label)(f, "lblKeihiGokei").Text)
            ' Row 2 is marked as a sundry expense before its amount is entered, so 500 goes to the
            ' sundry figure and not to duties.
            Ctl(Of RadioButton)(f, "radSyokeihi_2").Checked = True
            Dim kin2 As Ctl_GcColorNum = Ctl(Of Ctl_GcColorNum)(f, "txtKin_2")
            kin2.Value = 500D
            kin2.Modified = True
            Validate(f, "txtKin_1_Validating", kin2)
            Assert.Equal("1,000", Ctl(Of Label)(f, "lblKeihiKanzei").Text)
            Assert.Equal("500", Ctl(Of Label)(f, "lblKeihiSyokeihi").Text)
            Assert.Equal("1,500", Ctl(Of Label)(f, "lblKeihiGokei").Text)
            '再配賦：経費が配賦先の明細に載る
            Ctl(Of Button)(f, "btnSaihaifu").PerformClick()
            ' After redistribution both gap labels must read 0, meaning the whole 1,000 and 500
            ' were allocated.
            Assert.Equal("0", Ctl(Of Label)(f, "lblHaifuGap_Kanzei").Text)
            Assert.Equal("0", Ctl(Of Label)(f, "lblHaifuGap_Keihi").Text)
            Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
            tan.Text = "9999"
            tan.Modified = True
            Validate(f, "txtTanCd_Validating", tan)
            ' The tax is written straight into Value without Modified or Validate, so only the
            ' stored value reaches F5.
            Ctl(Of Ctl_GcColorNum)(f, "txtZei").Value = 150D
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        Dim ds As New DataSet
        ' The expense slip is the supplier's header whose DEN_NO is not the purchase's. Its D34
        ' rows join back, through DATA_NO and MEI_SEQ, to the purchase lines they were spread
        ' over.
        FK01.gcnnMain.ExecuteAdapter("SELECT H.DEN_NO, P.HAIFU_KIN, P.TRADE_COST_FL, B.HAIFU_KIN AS MOTO_KIN FROM D31_SIR_HD H" &
                                     " INNER JOIN D34_HAIFU P ON P.KAISYA_CD = H.KAISYA_CD AND P.MOTO_DATA_NO = H.DATA_NO" &
                                     " INNER JOIN D32_SIR_BD B ON B.KAISYA_CD = P.KAISYA_CD AND B.DATA_NO = P.DATA_NO AND B.MEI_SEQ = P.MEI_SEQ" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd AND H.DEN_NO <> @no ORDER BY P.TRADE_COST_FL", ds, "D34",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR), New SqlParameter("@no", sirDenNo))
        Dim rows As DataRowCollection = ds.Tables("D34").Rows
        Assert.True(rows.Count > 0, String.Join(" / ", msgs))
        ' The allocated amounts have to add up to 1,000 + 500 = 1,500.
        Assert.Equal(1500D, rows.Cast(Of DataRow).Sum(Function(r) CDec(r("HAIFU_KIN"))))
        ' The purchase has one line, so that line's HAIFU_KIN carries the whole 1,500.
        Assert.Equal(1500D, CDec(rows(0)("MOTO_KIN")))
        Dim denNo As String = CStr(rows(0)("DEN_NO"))

        '修正（F8）で伝票Noを入れて Tab で離れると伝票が開く
        Using f As New FRM_D33_001()
            f.Show()
            Application.DoEvents()
            ' Modify mode has to be on before the number is entered, because only leaving the
            ' number box (Validating) loads the slip.
            Invoke(f, "SubF8Syori")
            Dim dn As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            dn.Text = denNo
            dn.Modified = True
            Validate(f, "txtDenNo_Validating", dn)
            Application.DoEvents()
            Assert.Equal(denNo, dn.Text.Trim)
            Assert.Equal(1000D, CDec(Ctl(Of Ctl_GcColorNum)(f, "txtKin_1").Value))
            Assert.Equal("1,500", Ctl(Of Label)(f, "lblKeihiGokei").Text)
            ' Reopening also restores the link to the target purchase slip.
            Assert.Equal(CStr(sirDenNo), Ctl(Of Ctl_GcColorText)(f, "txtSirDenNo").Text.Trim)
        End Using
    End Sub

    ''' <summary>
    ''' 都度締の仕入先：計上済みの経費伝票（関税 1,500・消費税 150）を修正（F8）で開いて保存すると、決済予定は 1,650 で作り直される（消費税は一度だけ）
    ''' </summary>
    <Fact>
    Public Sub F8_SaveForPerTransactionSupplier_SchedulesTheTaxOnce()
        AddMasters()
        Dim sirDenNo As Integer = AddPurchaseThroughD31()
        ' The supplier is switched to per-transaction closing, with a collection code, after the
        ' purchase is made and before the expense slip is saved.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("UPDATE M42_SIRSK SET SIME_TYPE = @tudo, KAISYU_CD_TUDO = '0001' WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", 0,
                                                  New SqlParameter("@tudo", CInt(FKDef.genmSimeType.Tudo)), New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))))
        Using f As New FRM_D33_001()
            f.Show()
            Application.DoEvents()
            Dim sir As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirskCd")
            sir.Text = C_SIR
            sir.Modified = True
            Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            Dim sdn As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirDenNo")
            sdn.Text = CStr(sirDenNo)
            sdn.Modified = True
            Validate(f, "txtSirDenNo_Validating", sdn)
            Dim hin As Ctl_GcCdBox = Ctl(Of Ctl_GcCdBox)(f, "txtHinCd_1")
            hin.Text = C_KEI
            hin.Modified = True
            Validate(f, "txtHinCd_1_Validating", hin)
            Dim kin As Ctl_GcColorNum = Ctl(Of Ctl_GcColorNum)(f, "txtKin_1")
            kin.Value = 1500D
            kin.Modified = True
            Validate(f, "txtKin_1_Validating", kin)
            Ctl(Of Button)(f, "btnSaihaifu").PerformClick()
            Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
            tan.Text = "9999"
            tan.Modified = True
            Validate(f, "txtTanCd_Validating", tan)
            Ctl(Of Ctl_GcColorNum)(f, "txtZei").Value = 150D
            ' The first save makes the expense slip of 1,500 plus 150 tax. Its messages are not
            ' kept.
            WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        Dim ds As New DataSet
        Assert.Equal(0, FK01.gcnnMain.ExecuteAdapter("SELECT DATA_NO, DEN_NO FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd AND DEN_NO <> @no", ds, "D33",
                                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR), New SqlParameter("@no", sirDenNo)))
        ' The expense slip's DATA_NO keys the payment schedule rows read at the end.
        Dim dataNo As Integer = CInt(ds.Tables("D33").Rows(0)("DATA_NO"))
        Dim msgs As List(Of String)
        Using f As New FRM_D33_001()
            f.Show()
            Application.DoEvents()
            Invoke(f, "SubF8Syori")
            Dim dn As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            dn.Text = CStr(ds.Tables("D33").Rows(0)("DEN_NO"))
            dn.Modified = True
            Validate(f, "txtDenNo_Validating", dn)
            ' Opening and saving again without changes rebuilds the schedule. If the tax were
            ' counted twice the total would be 1,500 + 150 + 150 = 1,800.
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        Dim yt As New DataSet
        Assert.Equal(0, FK01.gcnnMain.ExecuteAdapter("SELECT SUM(KAISYU_KIN) AS KIN FROM R23_KESAI_YOTEI WHERE KAISYA_CD = @kai AND DATA_NO = @dn", yt, "R23",
                                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@dn", dataNo)))
        ' SUM returns DBNull when there are no rows, so this check fails with the messages instead
        ' of a cast error.
        Assert.True(Not IsDBNull(yt.Tables("R23").Rows(0)("KIN")), String.Join(" / ", msgs))
        Assert.Equal(1650D, CDec(yt.Tables("R23").Rows(0)("KIN")))
    End Sub

    ''' <summary>画面を出して仕入先を入れて Enter、担当者で F4：開いた参照画面（FRM_FK02_002）に PI_Answer で答える</summary>
    Private Shared Sub TanCdF4(ByVal f As FRM_D33_001, ByVal PI_Answer As Action(Of Form))
        f.Show()
        Application.DoEvents()
        Dim sir As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirskCd")
        sir.Text = C_SIR
        sir.Modified = True
        Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
        ' The timer starts before F4 so that it can answer the dialog while the F4 call is still
        ' running. It checks every 200 ms for a visible FRM_FK02_002.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) TypeOf x Is FRM_FK02_002 AndAlso x.Visible)
                    If dlg Is Nothing Then Return
                    ' The timer is stopped before PI_Answer runs, so the answer is given only
                    ' once.
                    t.Stop()
                    PI_Answer(dlg)
                End Sub
            t.Start()
            Invoke(f, "txtTanCd_KeyDown", Ctl(Of Ctl_GcColorText)(f, "txtTanCd"), New KeyEventArgs(Keys.F4))
        End Using
    End Sub

    ''' <summary>
    ''' 担当者 F4：参照画面は 20 文字の名前（末尾だけ違う ZT33・ZT33B）を切らずに出し（名称の列がその幅をとる）、
    ''' 選んだ担当者（ZT33、部課 0001）のコード・略名・事業所（本社）が入る
    ''' </summary>
    <Fact>
    Public Sub TanCdF4_ShowsLongNamesInFull_ChosenStaffFillsCodeNameAndOffice()
        AddMasters()
        ' The two names differ only in their last character, and both staff are in department
        ' 0001.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, SIYO_KBN) VALUES (@kai, 'ZT33', N'営業第一部第二課東日本地区担当山田太郎一', N'経費担当', '0001', 1), (@kai, 'ZT33B', N'営業第一部第二課東日本地区担当山田太郎二', N'経費担当', '0001', 1)",
                                                  0, New SqlParameter("@kai", C_KAI))))
        Dim overflow As New List(Of Integer)
        Using f As New FRM_D33_001()
            '参照画面：名前の幅が名称の列を超える分を見て、ZT33 の行に合わせて「選択」
            TanCdF4(f, Sub(dlg)
                           Dim grd As DataGridView = dlg.Controls.OfType(Of DataGridView).First()
                           ' For each row starting with ZT33, the overflow is the preferred width
                           ' of the name cell minus the name column's width. A positive value
                           ' means the name is cut off.
                           overflow.AddRange(grd.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(0).Value).StartsWith("ZT33")).Select(Function(r) r.Cells(1).PreferredSize.Width - grd.Columns(1).Width))
                           ' Trim plus an exact match picks ZT33, not ZT33B, before 選択 is clicked
                           ' on the button panel.
                           grd.CurrentCell = grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value).Trim = "ZT33").Cells(0)
                           dlg.Controls.OfType(Of Panel).First().Controls.OfType(Of Button).First(Function(b) b.Text = "選択").PerformClick()
                       End Sub)
            Assert.Equal("ZT33", Ctl(Of Ctl_GcColorText)(f, "txtTanCd").Text)
            Assert.Equal("経費担当", Ctl(Of Label)(f, "lblTanRm").Text)
            Assert.Equal("本社", Ctl(Of Label)(f, "lblJigyouRm").Text)
        End Using
        ' Two rows match the ZT33 prefix, ZT33 and ZT33B, so two widths are expected.
        Assert.Equal(2, overflow.Count)
        Assert.All(overflow, Sub(px) Assert.True(px <= 0, px & " px cut off"))
    End Sub

    ''' <summary>
    ''' 担当者 F4：運用設定 KNSK_INIT_JIGYOU が 1（ログインの事業所）なら参照画面はログインの事業所（本社）と事業所が空の担当者だけを出し、
    ''' 別の事業所（ZT33）の担当者は出さない。0（なし）ならすべて出す
    ''' </summary>
    <Fact>
    Public Sub TanCdF4_ListsLoginOfficeStaffWhenKnskInitJigyouIsLogin()
        AddMasters()
        ' A branch office ZT33 with department ZT33 gives ZT33S an office other than the login's.
        ' ZT33N has an empty department.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M20_JIGYOUSYO (KAISYA_CD, JIGYOU_CD, JIGYOU_NM, JIGYOU_RM) VALUES (@kai, 'ZT33', N'支店', N'支店')", 0, New SqlParameter("@kai", C_KAI))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_NM, BUKA_RM, JIGYOU_CD) VALUES (@kai, 'ZT33', N'支店', N'支店', 'ZT33')", 0, New SqlParameter("@kai", C_KAI))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, SIYO_KBN) VALUES (@kai, 'ZT33S', N'支店担当者', N'支店', 'ZT33', 1), (@kai, 'ZT33N', N'部課なし', N'部課なし', '', 1)",
                                                  0, New SqlParameter("@kai", C_KAI))))
        ' The setting is global, so it is saved here and restored in Finally even when an
        ' assertion fails.
        Dim saved As Integer = FK01.gunyKNSK_INIT_JIGYOU
        Try
            For Each kbn As FKDef.genmKnskInitJigyou In New FKDef.genmKnskInitJigyou() {FKDef.genmKnskInitJigyou.LoginJigyou, FKDef.genmKnskInitJigyou.Nasi}
                FK01.gunyKNSK_INIT_JIGYOU = kbn
                Dim codes As New List(Of String)
                Using f As New FRM_D33_001()
                    '参照画面の担当者コードを読んで閉じる
                    TanCdF4(f, Sub(dlg)
                                   ' The codes are read from the grid's first column and trimmed,
                                   ' and the dialog is closed without choosing anyone.
                                   codes.AddRange(dlg.Controls.OfType(Of DataGridView).First().Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value).Trim))
                                   dlg.Close()
                               End Sub)
                End Using
                ' 9999 and ZT33N are expected under both settings. ZT33S is expected only when the
                ' setting is Nasi.
                Assert.Contains("9999", codes)
                Assert.Contains("ZT33N", codes)
                Assert.Equal(kbn = FKDef.genmKnskInitJigyou.Nasi, codes.Contains("ZT33S"))
            Next
        Finally
            FK01.gunyKNSK_INIT_JIGYOU = saved
        End Try
    End Sub

End Class
