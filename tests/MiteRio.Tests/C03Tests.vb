' Opens the numbering-setup form, selects slip category 1 and fires the Enter key handler. It then
' checks the numbering method and the child rows that come from the seed data. The combo box's
' Items and SelectedItem are reached only through reflection.
Option Explicit On

Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 049 採番管理登録（C03）：伝票分類を選んで Enter で、その分類の採番方法を上部に、採番の子（C04_SAIBANKO）をグリッドに出すこと。
''' 画面は Main と同じく New FRM_C03_001 で作って表示し、伝票分類 1（仕入）を選んで Enter の処理を呼ぶ（表示が要る：xvfb-run）。
''' </summary>
<Collection("FK01")>
Public Class C03Tests
    Inherits ProgramTestBase

    Public Sub New()
        ' Runs as company 0001, whose seed data holds the expected rules.
        MyBase.New("C03", "0001")
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
    End Sub

    <Fact>
    Public Sub Enter_ShowsTheRulesOfTheChosenSlipCategory()
        Using f As New FRM_C03_001()
            f.Show()
            Application.DoEvents()
            Dim cbo = Ctl(Of Control)(f, "cboDenBnr")
            Dim items = CType(cbo.GetType().GetProperty("Items").GetValue(cbo), IEnumerable).Cast(Of Object)().ToList()
            ' Matches the item by its Tag value 1 rather than by position, so the combo's order
            ' does not matter; First throws if no such item exists.
            Dim item = items.First(Function(it) CStr(it.GetType().GetProperty("Tag").GetValue(it)) = "1")
            cbo.GetType().GetProperty("SelectedItem").SetValue(cbo, item)
            ' The key handler is invoked directly with Return, and no dialog may appear while it
            ' loads.
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "cboDenBnr_KeyDown", cbo, New KeyEventArgs(Keys.Return)), Sub(t) Application.DoEvents()))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            '初期データの仕入は採番方法 4、子は 2027～2036 年の期末 10 件
            Dim hou = Ctl(Of Control)(f, "cboSaibanhou")
            Assert.Equal(4, CInt(hou.GetType().GetProperty("SelectedIndex").GetValue(hou)))
            Assert.Equal(10, sh.RowCount)
            ' The grid shows dates as yy/MM/dd: the first row is the 2027 year-end and the tenth
            ' is the 2036 year-end.
            Assert.Equal("27/03/31", sh.Cells(0, 0).Text)
            Assert.Equal("36/03/31", sh.Cells(9, 0).Text)
        End Using
    End Sub
End Class
