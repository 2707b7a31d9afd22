' Tests the tax rate registration form in two ways. In one, the form shows a category seeded
' through CLS_M01_Kazei, a new name and a new dated rate row are saved with F5, and the result is
' checked in the tables. In the other, a rate row without an effective date is refused. OpenZ9
' seeds category Z9, opens the form, selects Z9 and runs the display handler. EnterCellAt types
' into the grid through the form's private editor methods. F5 runs the save handler and waits on
' its background worker. Cleanup removes Z9 body rows, then the header, then log rows of ZT users.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 030 消費税率登録（M01）：課税区分を選んで表示し、名称と施行日別税率の新しい行を F5 で保存すること、施行日の無い行を断ること。
''' 画面は Main と同じく New TaxRateRegistrationForm で作って表示し、課税区分を選んで表示ボタン、エディタで入力して F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の基本データが前提。
''' 課税区分はテスト用のコード Z9 を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M01Tests
    Inherits ProgramTestBase

    Private Const C_KAZEI As String = "Z9"

    Public Sub New()
        MyBase.New("M01")
    End Sub

    Protected Overrides Sub Cleanup()
        ' Both deletes match on the category code only, so they also remove the rate row added by
        ' the save test.
        FK01.gcnnMain.RunSql("DELETE FROM M01_KAZEI_BD WHERE KAZEI = @kazei", 0, New SqlParameter("@kazei", C_KAZEI))
        FK01.gcnnMain.RunSql("DELETE FROM M01_KAZEI_HD WHERE KAZEI = @kazei", 0, New SqlParameter("@kazei", C_KAZEI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' Only log rows of company 0001 whose TANID starts with ZT are removed, leaving other
            ' users' rows of the shared company.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", "0001"))
        Next
    End Sub

    ''' <summary>課税区分 Z9（施行日 2019/10/01 の税率 10%）を課税区分マスタのクラスで登録して、表示した画面</summary>
    Private Shared Function OpenZ9() As TaxRateRegistrationForm
        ' Header and body are built the way the master class expects: each is initialised first,
        ' and the body is marked as an Add so InsertOneMst writes it. A return of 0 is taken as
        ' success.
        Dim hd As New CLS_M01_Kazei.gtypKazeiHd
        hd.Initialize()
        hd.KAZEI = C_KAZEI
        hd.KAZEI_NM = "Test"
        hd.KAZEI_RM = "Test"
        hd.ZEIBUN = 1
        hd.INPMAN = "9999"
        Dim bd As New CLS_M01_Kazei.gtypKazeiBd
        bd.Initialize()
        bd.SEKOU = "20191001"
        bd.ZEIRIT = 10
        bd.KousinSiji = CLS_M01_Kazei.enmKouSiji.Add
        hd.Bd.Add(bd)
        Dim msg As String = ""
        Assert.Equal(0, New CLS_M01_Kazei(FK01.gcnnMain).InsertOneMst(hd, True, msg))

        Dim f As New TaxRateRegistrationForm()
        f.Show()
        Application.DoEvents()
        Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(f, "KazeiCombo")
        ' Picks the combo index whose Tag equals Z9; First throws if the form did not list the
        ' seeded category.
        cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).First(Function(i) CStr(cbo.Items(i).Tag) = C_KAZEI)
        ' The display button's handler is called directly and must raise no message box.
        Assert.Empty(WithMessages(f, Sub() Invoke(f, "Button1_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents()))
        Return f
    End Function

    ''' <summary>明細の PI_Row 行・項目 PI_Fld のセルでエディタを開いて値を入れ、セルへ反映する（入力して Enter と同じ処理）</summary>
    Private Shared Sub EnterCellAt(ByVal PI_Form As Form, ByVal PI_Row As Integer, ByVal PI_Fld As Integer, ByVal PI_Value As String)
        ' Opens the form's cell editor on the given row and field, with two False flags passed as
        ' they stand.
        Invoke(PI_Form, "ShowEditor", PI_Row, PI_Fld, False, False)
        ' Reads the private current editor. A numeric editor gets the value through CDec, and any
        ' other editor is treated as a date editor and gets the text. Modified is set on both as
        ' typing would set it.
        Dim ed As Control = CType(PI_Form.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), Control)
        If TypeOf ed Is Ctl_GcColorNum Then
            DirectCast(ed, Ctl_GcColorNum).Value = CDec(PI_Value)
            DirectCast(ed, Ctl_GcColorNum).Modified = True
        Else
            DirectCast(ed, Ctl_GcColorDate).Text = PI_Value
            DirectCast(ed, Ctl_GcColorDate).Modified = True
        End If
        ' Commits the editor value into the cell, then pumps messages so the grid reacts (for
        ' example, by adding an input row).
        Invoke(PI_Form, "CellUpdateFromEditor", New Object() {Nothing})
        Application.DoEvents()
    End Sub

    ''' <summary>F5 を押して更新の非同期処理が終わり画面が使えるようになるまでの、メッセージボックスの文言</summary>
    Private Shared Function F5(ByVal PI_Form As TaxRateRegistrationForm) As List(Of String)
        Return WithMessages(PI_Form, Sub() Invoke(PI_Form, "SubF5Syori"),
            Sub(texts)
                ' Pumps messages every 20 ms until the update worker is idle and the form is
                ' re-enabled, or 30 seconds pass. A further 300 ms pump then lets late message
                ' boxes be captured.
                Dim bw = CType(PI_Form.GetType().GetProperty("bgwKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker)
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                    Application.DoEvents()
                Loop While (bw.IsBusy OrElse Not PI_Form.Enabled) AndAlso sw.Elapsed.TotalSeconds < 30
                Threading.Thread.Sleep(300)
                Application.DoEvents()
            End Sub)
    End Function

    <Fact>
    Public Sub F5_ShowsCategoryAndSavesNameAndNewRate()
        Using f As TaxRateRegistrationForm = OpenZ9()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "MainSpread").ActiveSheet
            '表示：ヘッダと施行日別税率（入力用の空行つき）
            Assert.Equal("Test", Ctl(Of Ctl_GcColorText)(f, "txtKazeiNm").Text)
            ' One seeded rate row plus the blank input row.
            Assert.Equal(2, sh.RowCount)
            Assert.Equal("20191001", SpdComm.GetCellValue_Date(sh, 0, 1))
            Assert.Equal(10, SpdComm.GetCellValue_Integer(sh, 0, 2))

            '名称を変え、空行に施行日 2027/01/01・税率 12% を入れて更新
            With Ctl(Of Ctl_GcColorText)(f, "txtKazeiNm")
                .Text = "Test 2"
                .Modified = True
            End With
            EnterCellAt(f, 1, 1, "20270101")
            EnterCellAt(f, 1, 2, "12")
            ' Filling the blank row appends a new blank row, giving three rows.
            Assert.Equal(3, sh.RowCount)
            Assert.True(Ctl(Of Button)(f, "btnF5").Enabled)
            Assert.Empty(F5(f))
        End Using

        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT KAZEI_NM FROM M01_KAZEI_HD WHERE KAZEI = @kazei", ds, "HD", New SqlParameter("@kazei", C_KAZEI))
        Assert.Equal("Test 2", ds.Tables("HD").Rows(0)("KAZEI_NM").ToString.Trim)
        FK01.gcnnMain.ExecuteAdapter("SELECT SEKOU, ZEIRIT FROM M01_KAZEI_BD WHERE KAZEI = @kazei ORDER BY SEKOU", ds, "BD", New SqlParameter("@kazei", C_KAZEI))
        ' Rows are ordered by effective date and rendered as date:rate, so the seeded row must
        ' stay unchanged and the new one must follow it.
        Assert.Equal({"20191001:10", "20270101:12"},
                     ds.Tables("BD").Rows.Cast(Of DataRow).Select(Function(r) r("SEKOU").ToString.Trim & ":" & CInt(r("ZEIRIT"))).ToArray())
    End Sub

    <Fact>
    Public Sub F5_RefusesRateRowWithoutDate()
        Using f As TaxRateRegistrationForm = OpenZ9()
            ' Only the rate column of the blank row is filled, leaving its effective date empty.
            EnterCellAt(f, 1, 2, "5")
            Assert.Contains("施行日を入力して下さい。", F5(f))
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SEKOU FROM M01_KAZEI_BD WHERE KAZEI = @kazei", ds, "BD", New SqlParameter("@kazei", C_KAZEI))
        ' The refused save must leave only the seeded rate row.
        Assert.Equal(1, ds.Tables("BD").Rows.Count)
    End Sub

End Class
