' Drives the purchase detail list screen and its detail-settings dialog, both built by reflection
' from the program's own executable. One test saves a named condition, rereads the names through
' FK12_Joken, selects the condition again and deletes it, checking the C15_UNYO rows at each step.
' A second test turns foreign-currency use off and checks the dialog's controls, and a third
' inserts a supplier, a purchase order with two lines and a received-order line, then reads the
' order number-line cells of the search result. Every test builds the screen inside WithMessages
' and ignores messages raised while it loads.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 122 発注明細表（LS01）：詳細設定の条件を名前を付けて保存し、条件名の一覧から選び直し、削除すると、
''' 運用設定（C15_UNYO）の条件の行がこのプログラムの ID（LS01）で書かれ、読まれ、消える。
''' 画面は Main と同じく New PurchaseDetailForm で作って表示し、詳細設定（btnSyosai）と同じく画面の値を条件に写して
''' New DetailEntryForm を開き、そのボタンの処理を呼ぶ（条件名の入力と確認には答える。表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。LS01 の保存条件の行は後で消す。
''' 集計（F1）の受注No-行No は受注のある明細だけに出る（受注No が空白だけの明細は空）。仕入先 ZT43 と発注（データNo 990431）、
''' 受注明細（データNo 990437）を作り、後で消す。
''' 外貨を使わない設定では、詳細設定の外貨金額の範囲の「～」も入力欄と一緒に隠れる。
''' </summary>
<Collection("FK01")>
Public Class LS01Tests
    Inherits ProgramTestBase

    Private Const C_NAME As String = "ZT条件"

    Public Sub New()
        MyBase.New("LS01", PI_PgNm:="発注明細表")
    End Sub

    Protected Overrides Sub Cleanup()
        ' Every Joken key of LS01 is removed, whatever its name, so a saved condition left by this
        ' class under any name does not survive into the next test.
        FK01.gcnnMain.RunSql("DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LS01' AND UNYO_KEY LIKE 'Joken%'", 0, New SqlParameter("@kai", "0001"))
        ' The purchase order header and its lines share data number 990431, and the received-order
        ' line uses 990437; these fixed numbers tie each insert in the search test to its delete
        ' here.
        For Each sql As String In New String() {"DELETE FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND HDATA_NO = 990431",
                                                "DELETE FROM D22_HTU_BD WHERE KAISYA_CD = @kai AND HDATA_NO = 990431",
                                                "DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @kai AND JDATA_NO = 990437",
                                                "DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZT43'"}
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", "0001"))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", "0001"))
        Next
    End Sub

    ''' <summary>保存条件の条件名（PG_ID、条件名）</summary>
    Private Shared Function SavedNames() As List(Of String)
        Dim ds As New DataSet
        ' Only keys that start with Joken and end with JokenNm are read, so each saved condition
        ' contributes one row holding its name.
        FK01.gcnnMain.ExecuteAdapter("SELECT PG_ID, UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0001' AND UNYO_KEY LIKE 'Joken%JokenNm'", ds, "C15")
        ' PG_ID is trimmed but the name is not, so a saved row must read exactly LS01:ZT条件 to
        ' match the first test's expected list.
        Return ds.Tables("C15").Rows.Cast(Of DataRow).Select(Function(r) r("PG_ID").ToString.Trim & ":" & r("UNYO_VAL").ToString).ToList()
    End Function

    <Fact>
    Public Sub Dialog_SavesChoosesAndDeletesNamedCondition()
        '122 の画面（同じ名前のクラスが 123 にもあるので、122 の exe から作る）
        Dim asm As Assembly = Assembly.LoadFrom(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(LS01Tests).Assembly.Location), "FkHb_LS01.exe"))
        Dim f As Form = Nothing
        ' Messages raised while the form is built are caught by WithMessages; the empty handler
        ' ignores them and the returned list is discarded.
        WithMessages(Nothing, Sub() f = CType(Activator.CreateInstance(asm.GetType("MiteRio.PurchaseDetailForm")), Form), Sub(texts)
                                                                                                                          End Sub)
        Using f
            f.Show()
            Application.DoEvents()
            '詳細設定：画面の値を条件に写して開く
            Invoke(f, "SetJokenFromCtrl")
            ' The dialog's constructor takes the text of the condition currently selected in
            ' cboJoken as its only argument, passed through Activator.
            Using d As Form = CType(Activator.CreateInstance(asm.GetType("MiteRio.DetailEntryForm"), Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text), Form)
                d.Show()
                Application.DoEvents()
                '名前を付けて保存
                Answer({f, d}, C_NAME, Sub() Invoke(d, "btnHozonNamae_Click", Nothing, EventArgs.Empty))
                ' The save must have written exactly one name row, tagged with program ID LS01.
                Assert.Equal({"LS01:" & C_NAME}, SavedNames())

                '条件名の一覧（このプログラムの保存条件）から選び直す
                Dim names As New List(Of String)
                Dim msg As String = ""
                ' ReadJokenNm must return 0 and fill names; the exact comparison fails if any name
                ' other than the one just saved is listed.
                Assert.Equal(0, FK12_Joken.ReadJokenNm(names, msg))
                Assert.Equal({C_NAME}, names)
                Invoke(d, "JokenSelectChanged", C_NAME)
                ' Selecting the saved name must enable the delete button, which the next step
                ' clicks.
                Assert.True(Ctl(Of Button)(d, "btnHozonSakujo").Enabled)

                '削除
                Answer({f, d}, "", Sub() Invoke(d, "btnHozonSakujo_Click", Nothing, EventArgs.Empty))
                ' An empty string answers the delete step's prompt; after the delete, no name row
                ' may remain.
                Assert.Empty(SavedNames())
                Dim ds As New DataSet
                ' Every Joken key is checked, not just the name rows, so the delete must also
                ' remove any settings rows stored beside the name.
                FK01.gcnnMain.ExecuteAdapter("SELECT UNYO_KEY FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = 'LS01' AND UNYO_KEY LIKE 'Joken%'", ds, "C15")
                Assert.Equal(0, ds.Tables("C15").Rows.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Dialog_WithoutForeignCurrency_HidesTheForeignAmountRangeMark()
        Dim asm As Assembly = Assembly.LoadFrom(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(LS01Tests).Assembly.Location), "FkHb_LS01.exe"))
        ' The foreign-currency setting is a shared global, so it is saved here and restored in
        ' Finally; the FK01 collection makes xUnit run these tests one at a time, and later tests
        ' see the original value.
        Dim saved As Integer = FK01.gunyGAIKOKU_RIYO
        ' The setting is changed before the screen is built, so the screen and the dialog both
        ' start with foreign currency off.
        FK01.gunyGAIKOKU_RIYO = 0
        Try
            Dim f As Form = Nothing
            WithMessages(Nothing, Sub() f = CType(Activator.CreateInstance(asm.GetType("MiteRio.PurchaseDetailForm")), Form), Sub(texts)
                                                                                                                              End Sub)
            Using f
                f.Show()
                Application.DoEvents()
                Using d As Form = CType(Activator.CreateInstance(asm.GetType("MiteRio.DetailEntryForm"), Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text), Form)
                    d.Show()
                    '外貨金額の欄のあるタブを開く
                    Dim page As TabPage = Ctl(Of TabPage)(d, "TabPage2")
                    ' Controls on an unselected tab page report Visible as false anyway, so the
                    ' page is selected through its parent TabControl and events are pumped before
                    ' Visible is read.
                    CType(page.Parent, TabControl).SelectedTab = page
                    Application.DoEvents()
                    ' The panel must be visible, which proves the page is shown, so the two false
                    ' results that follow come from the setting and not from a hidden tab.
                    Assert.True(Ctl(Of Control)(d, "pnlTab2").Visible)
                    Assert.False(Ctl(Of Control)(d, "txtGaiKinTo").Visible)
                    Assert.False(Ctl(Of Label)(d, "lblGaiKin_Kin").Visible)
                End Using
            End Using
        Finally
            FK01.gunyGAIKOKU_RIYO = saved
        End Try
    End Sub

    <Fact>
    Public Sub Search_ShowsTheOrderNoAndLineOnlyForTheLineWithAnOrder()
        '発注の明細 2 行：受注No なし（発注入力が書くとおり空白 9 桁）と、受注 7 の 1 行目から
        For Each sql As String In New String() {
                "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, CNTER) VALUES (@kai, 'ZT43', 'ZT Supplier', 'ZTSup', 0)",
                "INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, DEN_YMD, SIRSK_CD, JYU_NO, CNTER) VALUES (@kai, 990431, '   990431', '20261210', 'ZT43', '         ', 0)",
                "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SUR, TANKA, KIN, JYU_NO, JDATA_NO, JMEI_SEQ, CNTER) VALUES (@kai, 990431, 1, 1, '010', 'ZT01', 1, 100, 100, '         ', 0, 0, 0)",
                "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SUR, TANKA, KIN, JYU_NO, JDATA_NO, JMEI_SEQ, CNTER) VALUES (@kai, 990431, 2, 2, '010', 'ZT01', 2, 100, 200, '        7', 990437, 1, 0)",
                "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, CNTER) VALUES (@kai, 990437, 1, 1, 'ZT01', 0)"}
            ' Each insert is asserted, so a failed insert stops the test before the search runs.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", "0001")))
        Next
        Dim asm As Assembly = Assembly.LoadFrom(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(LS01Tests).Assembly.Location), "FkHb_LS01.exe"))
        Dim f As Form = Nothing
        WithMessages(Nothing, Sub() f = CType(Activator.CreateInstance(asm.GetType("MiteRio.PurchaseDetailForm")), Form), Sub(texts)
                                                                                                                          End Sub)
        Using f
            f.Show()
            Application.DoEvents()
            ' The date range and the supplier code narrow the search to the two inserted purchase
            ' lines.
            Ctl(Of Control)(f, "txtDenYmdFr").Text = "20261201"
            Ctl(Of Control)(f, "txtDenYmdTo").Text = "20261231"
            Ctl(Of Control)(f, "txtSirskCd").Text = "ZT43"
            ' No message may appear during the search; any text collected by WithMessages fails
            ' Assert.Empty.
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents()))
            Dim sh As FarPoint.Win.Spread.SheetView = Ctl(Of FarPoint.Win.Spread.FpSpread)(f, "spdMain").ActiveSheet
            ' Every cell of the active sheet is flattened to trimmed text, so the asserts need not
            ' know any column positions.
            Dim cells = (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount)
                         Select sh.Cells(r, c).Text.Trim()).ToList()
            Assert.Contains("7-001", cells)
            Assert.DoesNotContain(cells, Function(t) t.EndsWith("-000"))
        End Using
    End Sub

End Class
