' Drives the lot-change screen, its history screen and its Excel screen against the database, and
' checks both what the forms show and what they write. Facts that need data call AddLot first,
' which inserts one stock row and one lot row under lot serial 990033. Cleanup removes those rows,
' any history rows and the logs of ZT terminals, so no fact depends on rows left by another. The
' forms are driven through Ctl, Invoke and WithMessages, and Search wraps the lookup step that
' three of the facts share.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 043 ロット情報変更処理（F33）：LOTNo で検索（F1）するとそのロットの情報を出し、実行（F5）で R33_LOT を書き換えて
''' 変更前と変更後を R33_LOT_RIREKI に残すこと。履歴画面（F10 の FRM_F33_002）の表示でその変更を出すこと。エクセル出力画面（F11 の FRM_F33_003）は商品の範囲のロットを LOT情報一覧.xlsx に書くこと。LOTNo 無しの検索は断ること。
''' 画面は Main と同じく New FRM_F33_001 で作って表示し、検索ボタン・F キーの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 にロット（LOT連番 990033、LOTNo ZT33LOT）とその倉庫別の行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class F33Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("F33", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"R31_SOUKO_HIN", "R33_LOT", "R33_LOT_RIREKI"}
            ' LOT_RENBAN 990033 is the key that every inserted row shares. One DELETE per table
            ' therefore clears AddLot's rows as well as any history rows written by F5 or by the
            ' history fact.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND LOT_RENBAN = 990033", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' These rows are matched by a TANID starting with ZT rather than by lot, which clears
            ' every such row for company 0001.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Sub AddLot()
        ' The R31 row is the only inserted row that carries item code ZT33H, the code the Excel
        ' fact selects by item range. The R33 row holds the values the screen shows: 規格 Ｚ規格旧, 備考
        ' Ｚ備考, cost 120 and unit 個.
        For Each sql As String In New String() {
                "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, HIN_CD, SOUKO_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, LOT_RENBAN, LOT_NO, INOUT_YMD, SUR, CNTER) VALUES (@kai, 'ZT33H', 'ZT3', '1', 990033, 1, 990033, 'ZT33LOT', '20261201', 10, 0)",
                "INSERT INTO R33_LOT (KAISYA_CD, LOT_RENBAN, LOT_NO, DEN_BNR_CD, DATA_NO, MEI_SEQ, LOT_IN_YMD, SELL_BY_YMD, KIKAKU, BIKOU, LOT_GENTANKA_SUR, SUR_TANI_NM, CNTER) VALUES (@kai, 990033, 'ZT33LOT', '1', 990033, 1, '20261201', '20270601', 'Ｚ規格旧', 'Ｚ備考', 120, '個', 0)"}
            ' A failed insert stops the fact here, before any form check runs. A leftover row with
            ' the same key is one such failure.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    ''' <summary>LOTNo 欄に PI_LotNo を入れて検索ボタンを押し、出たメッセージを返す</summary>
    Private Shared Function Search(ByVal PI_Form As FRM_F33_001, ByVal PI_LotNo As String) As List(Of String)
        Ctl(Of Ctl_GcColorText)(PI_Form, "txtSearch_LotNo").Text = PI_LotNo
        ' Null and empty texts are dropped from the collected messages, so a search without
        ' messages yields an empty list, which the facts assert.
        Return WithMessages(PI_Form, Sub() Invoke(PI_Form, "btnSearch_Click", PI_Form, EventArgs.Empty), Sub(texts) Application.DoEvents()).
            Where(Function(m) Not String.IsNullOrEmpty(m)).ToList()
    End Function

    <Fact>
    Public Sub Search_ShowsTheLotOfTheLotNo()
        AddLot()
        Using f As New FRM_F33_001()
            f.Show()
            Application.DoEvents()
            ' An empty list means the search succeeded. The fields then hold the AddLot values,
            ' and txtSurTanka reads 120 from LOT_GENTANKA_SUR.
            Assert.Empty(Search(f, "ZT33LOT"))
            Assert.Equal("990033", Ctl(Of Ctl_GcColorText)(f, "txtLotRenban").Text.Trim)
            Assert.Equal("Ｚ規格旧", Ctl(Of Ctl_GcColorText)(f, "txtKikaku").Text.Trim)
            Assert.Equal("Ｚ備考", Ctl(Of Ctl_GcColorText)(f, "txtBikou1").Text.Trim)
            Assert.Equal(120D, Ctl(Of Ctl_GcColorNum)(f, "txtSurTanka").Value.Value)
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesAnEmptyLotNo()
        Using f As New FRM_F33_001()
            f.Show()
            Application.DoEvents()
            ' A blank LOTNo must produce the refusal text. No lot data is needed, so AddLot is not
            ' called.
            Assert.Contains("LOTNoを指定してください", Search(f, ""))
        End Using
    End Sub

    <Fact>
    Public Sub Run_UpdatesTheLotAndRecordsBeforeAndAfter()
        AddLot()
        Using f As New FRM_F33_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "ZT33LOT"))
            ' Only 規格 and the cost are edited. 備考 stays as loaded, so the check below shows that
            ' F5 keeps fields that were not edited.
            Ctl(Of Ctl_GcColorText)(f, "txtKikaku").Text = "Ｚ規格新"
            Ctl(Of Ctl_GcColorNum)(f, "txtSurTanka").Value = 150D
            ' DialogResult.Yes is passed to WithMessages as the answer for dialogs raised during
            ' F5.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) Application.DoEvents(), DialogResult.Yes)
            Assert.Contains("変更しました", msgs)
        End Using
        Dim ds As New DataSet
        ' ExecuteAdapter must return 0 before the row values are read. The same DataSet is reused
        ' below under a different table name.
        Assert.Equal(0, CInt(FK01.gcnnMain.ExecuteAdapter("SELECT KIKAKU, LOT_GENTANKA_SUR, BIKOU FROM R33_LOT WHERE KAISYA_CD = @kai AND LOT_RENBAN = 990033", ds, "R33", New SqlParameter("@kai", C_KAI))))
        Assert.Equal("Ｚ規格新", ds.Tables("R33").Rows(0)("KIKAKU").ToString.Trim)
        Assert.Equal(150D, CDec(ds.Tables("R33").Rows(0)("LOT_GENTANKA_SUR")))
        ' 備考 stays Ｚ備考 because it was not edited on the screen.
        Assert.Equal("Ｚ備考", ds.Tables("R33").Rows(0)("BIKOU").ToString.Trim)
        Assert.Equal(0, CInt(FK01.gcnnMain.ExecuteAdapter("SELECT KIKAKU, KIKAKU_BF, LOT_GENTANKA_SUR, LOT_GENTANKA_SUR_BF FROM R33_LOT_RIREKI WHERE KAISYA_CD = @kai AND LOT_RENBAN = 990033", ds, "RIREKI", New SqlParameter("@kai", C_KAI))))
        ' Single fails on zero rows or on several, so one F5 must write exactly one history row:
        ' 規格 Ｚ規格新 over Ｚ規格旧, and cost 150 over 120.
        Dim r As DataRow = ds.Tables("RIREKI").Rows.Cast(Of DataRow).Single()
        Assert.Equal("Ｚ規格新", r("KIKAKU").ToString.Trim)
        Assert.Equal("Ｚ規格旧", r("KIKAKU_BF").ToString.Trim)
        Assert.Equal(150D, CDec(r("LOT_GENTANKA_SUR")))
        Assert.Equal(120D, CDec(r("LOT_GENTANKA_SUR_BF")))
    End Sub

    <Fact>
    Public Sub History_ShowsTheChangeAfterAndBefore()
        ' The history row is inserted directly, so this fact checks only the history screen's
        ' display and does not depend on F5.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO R33_LOT_RIREKI (KAISYA_CD, LOT_RENBAN, KIKAKU, KIKAKU_BF, LOT_IN_YMD, LOT_IN_YMD_BF, SELL_BY_YMD, SELL_BY_YMD_BF, INPMAN, MNT_YMD, CNTER)" &
            " VALUES (@kai, 990033, 'Ｚ規格新', 'Ｚ規格旧', '20261201', '20261201', '20270601', '20270601', '9999', '2026-12-10 09:00:00', 0)", 0, New SqlParameter("@kai", C_KAI)))
        Using f As New FRM_F33_002()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorText)(f, "txtSearch_LotRenban").Text = "990033"
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "btnSearch_Click", f, EventArgs.Empty), Sub(texts) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            ' One history row appears as two spread rows. Row 0 holds the after values and row 1
            ' the before values, with the lot serial in column 0 and 規格 in column 4.
            Assert.Equal(2, sh.RowCount)
            Assert.Equal("990033", sh.Cells(0, 0).Text.Trim)
            Assert.Equal("Ｚ規格新", sh.Cells(0, 4).Text.Trim)   '変更後
            Assert.Equal("Ｚ規格旧", sh.Cells(1, 4).Text.Trim)   '変更前
        End Using
    End Sub

    <Fact>
    Public Sub Excel_WritesTheLotsOfTheProductRange()
        AddLot()
        ' Pointing the temp folder at m_dir puts the report file name offered by the save dialog
        ' in m_dir, which is where the workbook is read from afterwards.
        FK01.gstrMyTmpDirNm = m_dir
        Using f As New FRM_F33_003()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtHinCdFr").Text = "ZT33H"
            Ctl(Of Control)(f, "txtHinCdTo").Text = "ZT33H"
            '保存先のダイアログは示されたファイル名（一時フォルダの帳票名）のまま「保存」する。保存のあとブックは COM08_OpenFile（xdg-open）に渡る。
            'メッセージは問わない
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        ' OpenForms is copied with ToList before the loop. Every visible form
                        ' whose type name starts with the CommonDialog name gets its Save button
                        ' clicked.
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType().FullName.StartsWith("System.Windows.Forms.CommonDialog")).ToList()
                            Dim save As Button = frm.Controls.OfType(Of Button).First(Function(b) b.Text = "Save")
                            ' The click is posted with BeginInvoke, so it runs from the dialog's
                            ' message loop after the Tick handler has returned.
                            frm.BeginInvoke(New Action(AddressOf save.PerformClick))
                        Next
                    End Sub
                t.Start()
                WithMessages(f, Sub() Invoke(f, "btnExcel_Click", f, EventArgs.Empty), Sub(texts) Application.DoEvents())
            End Using
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "LOT情報一覧.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' Each sheet row becomes one string of trimmed cell texts joined by "|", from column 1
            ' to the last used column. Empty cells therefore show as adjacent bars.
            Dim rows As List(Of String) = Enumerable.Range(1, ws.Dimension.End.Row).Select(Function(r) String.Join("|", Enumerable.Range(1, ws.Dimension.End.Column).Select(Function(c) ws.Cells(r, c).Text.Trim))).ToList()
            Assert.Contains(rows, Function(r) r.Contains("商品Fr:ZT33H"))
            ' The last row is the lot's line. The date 20261201 is shown as 2026/12/01, cost 120
            ' as 120.00 and sell-by 20270601 as 2027/06/01, with item ZT33H further along.
            Assert.Equal("ZT33LOT|990033|2026/12/01||Ｚ規格旧|Ｚ備考||個||120.00|0.00|2027/06/01||ZT33H||仕入|", rows.Last())
        End Using
    End Sub

End Class
