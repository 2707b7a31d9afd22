' Drives the D21 purchase-order entry screen end to end against supplier ZT21S and item ZT21H,
' which each test creates with AddMasters. StartOrder opens the form, enters supplier, delivery
' date and staff by calling the form's handlers directly, then fills the first line's item,
' quantity and price through EnterCell. Some tests then reach private members by reflection
' (m_SpdInfo, spd1_Main, m_curEditor) to open a cell editor and inspect it. Others use a timer to
' operate a lookup dialog while the handler that opened it is still running. Cleanup removes all
' rows whose codes start with ZT21 and the fixed order numbers 992101 and 992102.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 107 発注入力（D21）：新規の発注伝票を更新（F5）で発注ヘッダ（D21_HTU_HD）と明細（D22_HTU_BD）に書くこと。
''' 画面は Main と同じく New FRM_D21_001 で作って表示し、仕入先を入れて Enter（新規入力へ）、納入期日・担当者を入れ、
''' 1行目の商品コード・発注数量・発注単価を画面のエディタから入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 仕入先・商品はコード ZT21 で始まる行を作り、その仕入先の発注伝票とともに後で消す。
''' 明細の受注No の F4（受注明細検索で受注の1行を選ぶ）には受注 992101・992102 を入れて、後で消す。
''' </summary>
<Collection("FK01")>
Public Class D21Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Supplier and item codes start with ZT21 so that the LIKE 'ZT21%' deletes in Cleanup catch
    ''' them.
    ''' </summary>
    Private Const C_SIR As String = "ZT21S"
    Private Const C_HIN As String = "ZT21H"

    Public Sub New()
        MyBase.New("D21", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' The subquery reads D21_HTU_HD, which is why the header table comes last in the list
        ' below; deleting it first would leave the details and logs unmatched.
        Const C_HDATA As String = "(SELECT HDATA_NO FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT21%')"
        For Each tbl As String In New String() {"D22_HTU_BD", "DR22_HTU_BD_LOG", "DR21_HTU_HD_LOG", "D21_HTU_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND HDATA_NO IN " & C_HDATA, 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"D07_JYU_BD", "D06_JYU_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND JDATA_NO IN (992101, 992102)", 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT21%'", 0, New SqlParameter("@kai", C_KAI))
        ' This removes warehouse ZT21W, which only the Space test creates.
        FK01.gcnnMain.RunSql("DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD LIKE 'ZT21%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT21%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>自身が支払先の仕入先（円・掛・請求時外税）と商品（数量単価 P、仕入課税 Q2、倉庫 0001）を1件ずつ</summary>
    Private Shared Sub AddMasters()
        ' SIRSK_CD and SIHSK_CD both take @cd, making the supplier its own payee.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, OYA_FL, SIME_YMD1, SIYO_KBN, GENKAKE_FL, TAX_PROC_FL," &
            " SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, @nm, 1, 99, 1, 1, 0, '0', '0', '0', 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR), New SqlParameter("@nm", "発注テスト仕入先"))))
        ' Purchase tax code Q2 and unit price 250 match what F5_NewOrder_WritesHeaderAndDetail
        ' later reads back from the order line.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, JUR_TANI_NM, TANKA_FL, G_TANKA_FL, ZAI_TANKA_FL, KAZEI_URICD," &
            " KAZEI_SIRCD, SOUKO_CD, SIYO_KBN, HSIR_TNK_NUKI, HIRI_SUR, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, '個', 'kg', 'P', 'P', 'P', 'A2', 'Q2', '0001', 1, 250, 1, 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "発注テスト商品"))))
    End Sub

    ''' <summary>画面を出して仕入先を入れて Enter（新規入力、明細の初期行へ）、納期・担当者 9999、1明細目に商品コード（項目3）・発注数量 PI_Sur（項目12）・発注単価 250（項目18）</summary>
    Private Shared Sub StartOrder(ByVal f As FRM_D21_001, ByVal PI_Nouki As Date, ByVal PI_Sur As Decimal)
        f.Show()
        Application.DoEvents()
        Dim sir As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirskCd")
        sir.Text = C_SIR
        sir.Modified = True
        ' The Enter handler is called directly with a synthetic key event; DoEvents afterwards
        ' lets the form process pending messages before the header fields are filled.
        Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
        Dim ymd As Ctl_GcColorDate = Ctl(Of Ctl_GcColorDate)(f, "txtNoukiYmd")
        ymd.Value = PI_Nouki
        ymd.Modified = True
        ' Validated and Validating are invoked by hand because setting Value or Text does not
        ' raise them.
        Invoke(f, "txtNoukiYmd_Validated", ymd, EventArgs.Empty)
        Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
        tan.Text = "9999"
        tan.Modified = True
        Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
        ' The item goes in first so that quantity and price are entered on a line that already has
        ' an item.
        EnterCell(f, 3, C_HIN)
        EnterCell(f, 12, PI_Sur)
        EnterCell(f, 18, 250D)
    End Sub

    <Fact>
    Public Sub F5_NewOrder_WritesHeaderAndDetail()
        AddMasters()
        ' The delivery date is a week ahead and is compared as yyyyMMdd against both the header
        ' and the line.
        Dim nouki As Date = Date.Today.AddDays(7)
        Dim msgs As List(Of String)
        Using f As New FRM_D21_001()
            StartOrder(f, nouki, 10D)
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using

        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.HTU_NO, H.TAN_CD, H.MNT_PG_ID, H.NOUKI_YMD AS H_NOUKI, B.DENKU_CD, B.HIN_CD, B.KAZEI_CD, B.SUR, B.TANKA, B.KIN, B.ZEI, B.NOUKI_YMD" &
                                     " FROM D21_HTU_HD H INNER JOIN D22_HTU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.HDATA_NO = H.HDATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd", ds, "D21",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        Dim rows As DataRowCollection = ds.Tables("D21").Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal("9999", rows(0)("TAN_CD").ToString.Trim)
        Assert.Equal("D21", rows(0)("MNT_PG_ID").ToString.Trim)
        Assert.Equal(nouki.ToString("yyyyMMdd"), rows(0)("H_NOUKI").ToString.Trim)
        ' No line type was entered, so "010" is the type F5 stored for the new line.
        Assert.Equal("010", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal("Q2", rows(0)("KAZEI_CD").ToString.Trim)
        Assert.Equal(10D, CDec(rows(0)("SUR")))
        Assert.Equal(250D, CDec(rows(0)("TANKA")))
        ' KIN is 10 × 250 = 2,500.
        Assert.Equal(2500D, CDec(rows(0)("KIN")))
        ' ZEI of 250 is one tenth of the 2,500 line amount.
        Assert.Equal(250D, CDec(rows(0)("ZEI")))
        Assert.Equal(nouki.ToString("yyyyMMdd"), rows(0)("NOUKI_YMD").ToString.Trim)
        ' The assigned order number is read back from the saved row and must appear in the
        ' completion message.
        Assert.Contains("発注No[" & rows(0)("HTU_NO").ToString.Trim & "]で登録しました。", msgs)
    End Sub

    ''' <summary>伝区 012（数量符号 -1・単価符号 1）の明細で数量 0 の数量（項目12）のエディタを開くと、負の値だけを受ける</summary>
    <Fact>
    Public Sub SurEditor_Denku012_TakesNegativeOnly()
        AddMasters()
        Using f As New FRM_D21_001()
            StartOrder(f, Date.Today.AddDays(7), 0D)
            ' The field-layout info is private, so it is read by reflection to get each item's row
            ' (Dan) and column (Retu).
            Dim info As SpdComm2.gtypSpdInfo = CType(f.GetType().GetField("m_SpdInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SpdComm2.gtypSpdInfo)
            Dim sh As SheetView = CType(f.GetType().GetProperty("spd1_Main", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SheetView)
            ' Line type 012 is written straight into item 29 before the quantity editor opens;
            ' StartOrder left the quantity at 0.
            SpdComm.SetCellValue_String(sh, info.Fld(29).Dan, info.Fld(29).Retu, "012")
            Invoke(f, "ShowEditor", info.Fld(12).Dan, info.Fld(12).Retu, False, False)
            Dim ed As Ctl_GcColorNum = CType(f.GetType().GetField("m_curEditor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Ctl_GcColorNum)
            ' With that line type, the quantity editor must accept only negative values.
            Assert.Equal(GrapeCity.Win.Editors.ValueSignControl.Negative, ed.ValueSign)
        End Using
    End Sub

    ''' <summary>ロット管理の商品（ロット区分 1、在庫要否 0）の明細で編集できない倉庫（項目7）のエディタを開くと、参照ボタンは出ない</summary>
    <Fact>
    Public Sub SoukoEditor_LotNotEditable_HidesSideButton()
        AddMasters()
        ' The lot flag is set after AddMasters and before the form opens, so it applies when the
        ' item is entered.
        FK01.gcnnMain.RunSql("UPDATE M52_HIN SET LOT_FL = 1 WHERE KAISYA_CD = @kai AND HIN_CD = @cd", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN))
        Using f As New FRM_D21_001()
            StartOrder(f, Date.Today.AddDays(7), 10D)
            Dim info As SpdComm2.gtypSpdInfo = CType(f.GetType().GetField("m_SpdInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SpdComm2.gtypSpdInfo)
            Dim sh As SheetView = CType(f.GetType().GetProperty("spd1_Main", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SheetView)
            ' This precondition confirms that the warehouse cell is already read-only before its
            ' editor is shown.
            Assert.False(SpdComm.GetCellState_Editable(sh, info.Fld(7).Dan, info.Fld(7).Retu))
            Invoke(f, "ShowEditor", info.Fld(7).Dan, info.Fld(7).Retu, False, False)
            Dim ed As Ctl_GcColorText = CType(f.GetType().GetField("m_curEditor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Ctl_GcColorText)
            Assert.Equal(GrapeCity.Win.Editors.ButtonVisibility.NotShown, ed.SideButtons(0).Visible)
        End Using
    End Sub

    ''' <summary>在庫を持たない商品（在庫要否 0）の明細で編集できない倉庫（項目7）に Space：倉庫参照で本社の別の倉庫 ZT21W を選んでも、倉庫は元のまま</summary>
    <Fact>
    Public Sub Space_SoukoNotEditable_KeepsWarehouse()
        AddMasters()
        ' ZT21W is a second warehouse under JIGYOU_CD 0001, giving the lookup a different code to
        ' pick.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, JIGYOU_CD, SIYO_KBN) VALUES (@kai, 'ZT21W', N'発注テスト倉庫', N'発注テスト倉庫', '0001', 1)",
                                                  0, New SqlParameter("@kai", C_KAI))))
        Dim before, after As String
        Using f As New FRM_D21_001()
            StartOrder(f, Date.Today.AddDays(7), 10D)
            Dim info As SpdComm2.gtypSpdInfo = CType(f.GetType().GetField("m_SpdInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SpdComm2.gtypSpdInfo)
            Dim sh As SheetView = CType(f.GetType().GetProperty("spd1_Main", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SheetView)
            Assert.False(SpdComm.GetCellState_Editable(sh, info.Fld(7).Dan, info.Fld(7).Retu))
            before = SpdComm.GetCellValue_String(sh, info.Fld(7).Dan, info.Fld(7).Retu).Trim
            Invoke(f, "ShowEditor", info.Fld(7).Dan, info.Fld(7).Retu, False, False)
            Dim ed As Control = CType(f.GetType().GetField("m_curEditor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Control)
            ' The lookup FRM_FK02_002 is opened from inside the Space handler called below, so a
            ' 200 ms timer polls for it and operates it from the tick.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) TypeOf x Is FRM_FK02_002 AndAlso x.Visible)
                        If dlg Is Nothing Then Return
                        ' The timer is stopped before acting, so a later tick cannot drive the
                        ' dialog a second time.
                        t.Stop()
                        Dim grd As DataGridView = dlg.Controls.OfType(Of DataGridView).First()
                        ' The row whose first cell is ZT21W is selected, and the dialog's 選択
                        ' button confirms it.
                        grd.CurrentCell = grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value).Trim = "ZT21W").Cells(0)
                        dlg.Controls.OfType(Of Panel).First().Controls.OfType(Of Button).First(Function(b) b.Text = "選択").PerformClick()
                    End Sub
                t.Start()
                Invoke(f, "txtEditorStr_Cd_KeyDown", ed, New KeyEventArgs(Keys.Space))
            End Using
            after = SpdComm.GetCellValue_String(sh, info.Fld(7).Dan, info.Fld(7).Retu).Trim
        End Using
        ' Even though a warehouse was chosen, the read-only cell keeps its original value.
        Assert.Equal(before, after)
    End Sub

    ''' <summary>
    ''' 明細の受注No（項目22）で F4：受注明細検索（FRM_FK03_JYU_MEI）が明日付けの受注2件（992102 が先頭）を出し、全て展開で各受注の2行が出る。
    ''' 先頭の受注の1行目から下へ1行（2行目）移って F5 で選ぶと、その受注No・行No が明細に入り、F5 の更新で発注明細に受注の JDATA_NO・受注No・JMEI_SEQ が書かれる
    ''' </summary>
    <Fact>
    Public Sub F4_JyuNo_ChoosesOrderLine()
        AddMasters()
        '受注明細検索は明細シートのスキンを FK01_SetCommonDir の Skin フォルダ（bin/Skin）から読む
        FK01.gstrSkinDirNm = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(D21Tests).Assembly.Location), "Skin")
        Dim ymd As String = Date.Today.AddDays(1).ToString("yyyyMMdd")
        For Each no As Integer In New Integer() {992101, 992102}
            ' JYU_NO is the number right-aligned to width 9, and both orders are dated tomorrow.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, DEN_YMD, TUKA_CD, CNTER) VALUES (@kai, @no, @jyu, 'ZT21T', @ymd, 'JPY', 1)",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", no), New SqlParameter("@jyu", CStr(no).PadLeft(9)), New SqlParameter("@ymd", ymd))))
            '行No 1・2 は明細SEQ 3・4
            For ln As Integer = 1 To 2
                ' Quantities are 10 × ln, so each order gets lines of 10 and 20.
                Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, CNTER) VALUES (@kai, @no, @seq, @ln, @hin, 'Ｚ受注品', @sur, 1)",
                    0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", no), New SqlParameter("@seq", ln + 2), New SqlParameter("@ln", ln),
                    New SqlParameter("@hin", C_HIN), New SqlParameter("@sur", 10 * ln))))
            Next
        Next
        ' This stays Nothing unless the tick runs, so a dialog that never became ready makes the
        ' assertion below fail.
        Dim lines As Integer() = Nothing
        Dim jyuNo, jLineNo As String
        Using f As New FRM_D21_001()
            StartOrder(f, Date.Today.AddDays(7), 20D)
            '受注No のエディタで F4：受注明細検索が開いている間に、全て展開・下へ・F5（選択）
            Dim info As SpdComm2.gtypSpdInfo = CType(f.GetType().GetField("m_SpdInfo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SpdComm2.gtypSpdInfo)
            Invoke(f, "ShowEditor", info.Fld(22).Dan, info.Fld(22).Retu, False, False)
            Dim ed As Control = CType(f.GetType().GetField("m_curEditor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Control)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        Dim dlg As FRM_FK03_JYU_MEI = FK03JyuMei.m_SansyoForm
                        ' The tick waits until btnSelect is enabled, meaning the search results
                        ' have loaded.
                        If dlg Is Nothing OrElse Not dlg.Visible OrElse Not Ctl(Of Button)(dlg, "btnSelect").Enabled Then Return
                        t.Stop()
                        Ctl(Of Button)(dlg, "btnAllOpen").PerformClick()
                        Dim main As SheetView = CType(dlg.GetType().GetProperty("spd1_Main", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(dlg), SheetView)
                        ' These are the child-row counts under the first two order rows after all
                        ' rows are expanded.
                        lines = New Integer() {main.GetChildView(0, 0).RowCount, main.GetChildView(1, 0).RowCount}
                        Invoke(dlg, "spd1_KeyDown", Ctl(Of FpSpread)(dlg, "spd1"), New KeyEventArgs(Keys.Down))
                        Invoke(dlg, "FRM_FK03_JYU_MEI_KeyDown", dlg, New KeyEventArgs(Keys.F5))
                    End Sub
                t.Start()
                Invoke(f, "txtEditorStr_Cd_KeyDown", ed, New KeyEventArgs(Keys.F4))
            End Using
            ' The lookup is ended after the F4 handler returns and before the chosen values are
            ' read back.
            FK03JyuMei.EndSansyo()
            Dim sh As SheetView = CType(f.GetType().GetProperty("spd1_Main", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SheetView)
            jyuNo = SpdComm.GetCellValue_String(sh, info.Fld(22).Dan, info.Fld(22).Retu).Trim
            ' Item 23 holds the order's line number, shown as 2 rather than its detail SEQ.
            jLineNo = SpdComm.GetCellValue_String(sh, info.Fld(23).Dan, info.Fld(23).Retu).Trim
            WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using

        Assert.Equal(New Integer() {2, 2}, lines)
        Assert.Equal("992102", jyuNo)
        Assert.Equal("2", jLineNo)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT B.JDATA_NO, B.JYU_NO, B.JMEI_SEQ FROM D21_HTU_HD H INNER JOIN D22_HTU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.HDATA_NO = H.HDATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd", ds, "D22", New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        Dim rows As DataRowCollection = ds.Tables("D22").Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal(992102, CInt(rows(0)("JDATA_NO")))
        Assert.Equal("992102", rows(0)("JYU_NO").ToString.Trim)
        Assert.Equal(4, CInt(rows(0)("JMEI_SEQ")))
    End Sub

End Class
