' Drives the slip relay list screen on company 0001. Seed writes a customer, a product, one order
' line and a sale line linked to it, and Search fills the order-based conditions and invokes the
' search handler. The tests then check the grid text, the workbook written by F11, or the refusal
' message. Cleanup removes only the keyed test rows and ZT user logs, and it runs whether or not
' Seed was called.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 047 伝票リレー一覧表（LU54）：受注を基準に受注No の範囲（その受注の番号～同じ番号）で集計すると、その受注の明細と、
''' リレー表示（売上）でその受注から立った売上の伝票No を出すこと、エクセル（F11）で同じ一覧を 伝票リレー一覧表.xlsx に書くこと。受注No の範囲が逆なら断ること。
''' 画面は New FRM_LU54_001 で作って表示し、集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に得意先 ZT54C・商品 ZT54H、受注（データNo・受注No 990054）とその受注の売上（データNo・伝票No 990054）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU54Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU54", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Body rows are deleted before their header rows, and the seeded masters come last.
        For Each s As String In New String() {"DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @kai AND JDATA_NO = 990054",
                                              "DELETE FROM D06_JYU_HD WHERE KAISYA_CD = @kai AND JDATA_NO = 990054",
                                              "DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 990054",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 990054",
                                              "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZT54H'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT54C'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>受注No の範囲 PI_Fr～PI_To・リレー表示（売上）で集計し、出たメッセージを返す</summary>
    Private Shared Function Search(ByVal PI_Form As Form, ByVal PI_Fr As String, ByVal PI_To As String) As List(Of String)
        Ctl(Of RadioButton)(PI_Form, "radJyu").Checked = True
        Ctl(Of CheckBox)(PI_Form, "chkUri").Checked = True
        Ctl(Of Ctl_GcColorText)(PI_Form, "txtDenNoFr").Text = PI_Fr
        Ctl(Of Ctl_GcColorText)(PI_Form, "txtDenNoTo").Text = PI_To
        ' Null or empty texts are dropped, so an empty result means no message with text came
        ' back.
        Return WithMessages(PI_Form, Sub() Invoke(PI_Form, "btnSearch_Click", PI_Form, EventArgs.Empty), Sub(texts) Application.DoEvents()).
            Where(Function(m) Not String.IsNullOrEmpty(m)).ToList()
    End Function

    ''' <summary>得意先・商品・受注 990054 とその売上を作る</summary>
    Private Shared Sub Seed()
        ' The order number is right-aligned in nine characters while the sale's DEN_NO is not.
        ' JDATA_NO 990054 and JMEI_SEQ 1 on the sale body tie the sale line to the order line. The
        ' sale's slip date differs from the order's, so the relay date can be told apart.
        For Each sql As String In New String() {
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, TUKA_CD, CNTER) VALUES (@kai, 'ZT54C', 'ZT54C', 'Ｚリレー先', 'Ｚリレー先', 'JPY', 0)",
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANKA_FL, SIYO_KBN, TUKA_CD, CNTER) VALUES (@kai, 'ZT54H', 'Ｚリレー品', 'Ｚリレー品', 'P', 1, 'JPY', 0)",
                "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, DEN_YMD, TUKA_CD, CNTER) VALUES (@kai, 990054, '   990054', 'ZT54C', '20261210', 'JPY', 0)",
                "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JYU_NO, JMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, CNTER) VALUES (@kai, 990054, '   990054', 1, 1, '510', 'ZT54H', 'Ｚリレー品', 5, 1000, 5000, 0)",
                "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, TOKSK_CD, SEQSK_CD, DEN_YMD, TUKA_CD, CNTER) VALUES (@kai, 990054, '990054', 'ZT54C', 'ZT54C', '20261212', 'JPY', 0)",
                "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, JDATA_NO, JMEI_SEQ, CNTER) VALUES (@kai, 990054, 1, 1, '510', 'ZT54H', 'Ｚリレー品', 5, 1000, 5000, 990054, 1, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    <Fact>
    Public Sub OrderNoRange_ShowsTheOrderAndItsSale()
        Seed()
        Using f As New FRM_LU54_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "990054", "990054"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Every cell of every row and column is flattened to trimmed text, so the checks do
            ' not depend on column positions.
            Dim cells As List(Of String) = (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text.Trim).ToList()
            Assert.Contains("990054", cells)
            Assert.Contains("Ｚリレー品", cells)
            Assert.Contains("5,000", cells)
            Assert.Contains("2026/12/12", cells)       'リレー（売上）の日付
        End Using
    End Sub

    <Fact>
    Public Sub F11_WritesTheListIntoABook()
        Seed()
        ' Set before the form is built, and the workbook is looked for in this folder afterwards.
        FK01.gstrMyTmpDirNm = m_dir
        Using f As New FRM_LU54_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "990054", "990054"))
            '保存先のダイアログは示されたファイル名（一時フォルダの帳票名）のまま「保存」し、保存のあと開くブックは xdg-open に渡る
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        ' Visible file dialogs are found by their type name. Save is clicked
                        ' through BeginInvoke, so the click runs after the tick handler returns.
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType().FullName.StartsWith("System.Windows.Forms.CommonDialog")).ToList()
                            Dim save As Button = frm.Controls.OfType(Of Button).First(Function(b) b.Text = "Save")
                            frm.BeginInvoke(New Action(AddressOf save.PerformClick))
                        Next
                    End Sub
                t.Start()
                ' Empty texts are filtered out before asserting, as in Search.
                Assert.Empty(WithMessages(f, Sub() f.btnF11.PerformClick(), Sub(texts) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
            End Using
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "伝票リレー一覧表.xlsx")))
            ' Collects the trimmed display text of every non-empty cell on worksheet 1.
            Dim vals As List(Of String) = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim).ToList()
            Assert.Contains("990054", vals)
            Assert.Contains("Ｚリレー品", vals)
            Assert.Contains("2026/12/12", vals)
            ' The condition text written on the sheet must start with 受注No: and carry the lower
            ' bound followed by the range mark.
            Assert.Contains(vals, Function(v) v.StartsWith("受注No:") AndAlso v.Contains("990054～"))      '条件
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedOrderNoRange()
        Using f As New FRM_LU54_001()
            f.Show()
            Application.DoEvents()
            ' A start above the end is refused. The message names the slip number range even
            ' though the search is order-based.
            Assert.Contains("伝票Noの範囲指定が不正です", Search(f, "990055", "990054"))
        End Using
    End Sub

End Class
