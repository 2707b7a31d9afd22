' Tests the overseas order document screen FRM_DL42_001. AddOrder inserts a foreign customer plus
' one order header and one detail line. Each test drives search, row selection and SubF11Syori,
' then checks the written workbook, its cell texts and the DEN_GAI_FL flag read back from
' D06_JYU_HD. The detail-settings test answers the modal FRM_DL42_002 from a timer, filling in the
' item code and output folder before pressing OK. WithMessages gathers message texts during each
' call, and Cleanup removes the inserted rows, the DL42 row of C15_UNYO and the log rows of ZT
' users.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 065 海外文書(受注)（DL42）：未発行の受注を検索（F1）し、選んだ受注をエクセル（F11）で帳票のひな形
''' FkHb_ListFmtDL42_海外文書(受注).xlsx（setup/ から bin/ へ）から ORDER CONFIRMATION(得意先_受注No).xlsx に書き出して、
''' 受注の発行フラグ（DEN_GAI_FL）を立てること。詳細設定の条件（商品）で検索し、詳細設定の出力先フォルダに書くこと。何も選ばずにエクセルを押すと断ること。
''' 画面は New FRM_DL42_001 で作って表示し、検索ボタン・F11 の処理を呼ぶ（表示が要る：xvfb-run）。出力先は ini の前回フォルダが無いので一時フォルダ。
''' 会社 0001 に海外の得意先 ZT42C（ORDER CONFIRMATION を出す）と受注（データNo・受注No 990420）を作り、後で消す（詳細設定の OK が書く共有設定 C15_UNYO の DL42 の行も。db/ の基本データには無い）。
''' </summary>
<Collection("FK01")>
Public Class DL42Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("DL42", C_KAI, "ZT42", "ZTPC42", "海外文書(受注)")
        ' Written files go to the per-test folder m_dir, where the first test looks for the ORDER
        ' CONFIRMATION workbook.
        FK01.gstrMyTmpDirNm = m_dir
        ' The template is looked for in the folder of the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(DL42Tests).Assembly.Location)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @kai AND JDATA_NO = 990420",
                                              "DELETE FROM D06_JYU_HD WHERE KAISYA_CD = @kai AND JDATA_NO = 990420",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT42C'",
                                              "DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'DL42'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Each delete is bound to the company, and its result is not checked, so tests that
            ' never inserted rows still clean up without failing.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>
    ''' Not called from the constructor, so Excel_RefusesWithoutSelection runs with no order at all.
    ''' JYU_NO '   990420' is three spaces plus six digits, the same nine-character right-aligned
    ''' form as in DL21. The detail amount is 4 x 2500 = 10000, and DEN_GAI_FL starts at 0.
    ''' </summary>
    Private Shared Sub AddOrder()
        For Each sql As String In New String() {
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, GAIKOKU_FL, GAI_JYU_PRN_FL, TUKA_CD, CNTER) VALUES (@kai, 'ZT42C', 'ZT42C', 'ZT Overseas Co', 'ZT Overseas', 1, 1, 'JPY', 0)",
                "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, TOKSK_NM1, DEN_YMD, TUKA_CD, RATE, DEN_GAI_FL, CHG_YMD, CNTER) VALUES (@kai, 990420, '   990420', 'ZT42C', 'ZT Overseas Co', '20981210', 'JPY', 1, 0, GETDATE(), 0)",
                "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JYU_NO, JMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, CNTER) VALUES (@kai, 990420, '   990420', 1, 1, '510', 'ZT42H', 'ZT Widget', 4, 2500, 10000, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    <Fact>
    Public Sub SearchUnissued_ThenExcel_WritesTheOrderConfirmationAndMarksItIssued()
        AddOrder()
        Using f As New FRM_DL42_001()
            f.Show()
            Application.DoEvents()
            ' The range is typed without the padding that JYU_NO is stored with.
            Ctl(Of Ctl_GcColorText)(f, "txtJyuNoFr").Text = "990420"
            Ctl(Of Ctl_GcColorText)(f, "txtJyuNoTo").Text = "990420"
            ' Empty and Nothing texts are dropped before checking that no message appeared.
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "btnSearch_Click", f, EventArgs.Empty), Sub(texts) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            ' Selecting the whole first row makes it the order F11 writes; without a selection F11
            ' refuses, as the last test shows.
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            ' With preview off, F11 is expected to write the file directly and report 出力しました.
            Ctl(Of CheckBox)(f, "chkPreview").Checked = False
            Assert.Contains("出力しました", WithMessages(f, Sub() Invoke(f, "SubF11Syori"), Sub(texts) Application.DoEvents()))
        End Using
        ' The name is built from TOKSK_NM1 and the unpadded order number: ORDER CONFIRMATION(ZT
        ' Overseas Co_受注No990420).xlsx.
        Dim xlsx As String = Path.Combine(m_dir, "ORDER CONFIRMATION(ZT Overseas Co_受注No990420).xlsx")
        ' On failure, the message lists the files actually written to m_dir.
        Assert.True(File.Exists(xlsx), String.Join(", ", Directory.GetFiles(m_dir)))
        Dim cells As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(xlsx))
            cells = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim).ToList()
        End Using
        ' No cell may still begin with **, and the detail's item name and the order number must
        ' each appear in some cell.
        Assert.DoesNotContain(cells, Function(v) v.StartsWith("**"))
        Assert.Contains(cells, Function(v) v.Contains("ZT Widget"))
        Assert.Contains(cells, Function(v) v.Contains("990420"))
        Dim ds As New DataSet
        ' ExecuteAdapter is expected to return 0; ToString.Trim lets the flag compare as "1"
        ' whatever the column's type.
        Assert.Equal(0, CInt(FK01.gcnnMain.ExecuteAdapter("SELECT DEN_GAI_FL FROM D06_JYU_HD WHERE KAISYA_CD = @kai AND JDATA_NO = 990420", ds, "D06", New SqlParameter("@kai", C_KAI))))
        Assert.Equal("1", ds.Tables("D06").Rows(0)("DEN_GAI_FL").ToString.Trim)
    End Sub

    <Fact>
    Public Sub DetailSettings_SearchByItemAndWriteIntoTheChosenFolder()
        AddOrder()
        Dim outDir As String = Path.Combine(m_dir, "out")
        Directory.CreateDirectory(outDir)
        Using f As New FRM_DL42_001()
            f.Show()
            Application.DoEvents()
            '詳細設定（モーダル）：商品 ZT42H・出力先フォルダを入れて OK（OK のあと検索し直す）
            Dim msgs As New List(Of String)
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Tag marks a window as already handled, because a queued OK or Close
                            ' may not have run by the next tick and would otherwise be queued
                            ' twice.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            frm.Tag = "done"
                            Dim box As Form = frm
                            If TypeOf frm Is FRM_DL42_002 Then
                                ' Filling the fields and calling OK is queued, so it runs after
                                ' the tick returns. No separate search is called afterwards, so
                                ' the single row checked below comes from the search that OK
                                ' starts.
                                box.BeginInvoke(New Action(
                                    Sub()
                                        Ctl(Of Ctl_GcCdBox)(box, "txtHinCd").Text = "ZT42H"
                                        Ctl(Of Ctl_GcColorText)(box, "txtOutDir").Text = outDir
                                        Invoke(box, "btnOk_Click", box, EventArgs.Empty)
                                    End Sub))
                            Else
                                msgs.Add(box.Text)
                                box.BeginInvoke(New Action(AddressOf box.Close))
                            End If
                        Next
                    End Sub
                t.Start()
                ' The handler does not return until the modal dialog closes, so the timer must
                ' already be running.
                Invoke(f, "btnSyosai_Click", f, EventArgs.Empty)
            End Using
            ' Any other window, such as a message box, is recorded and closed, and that fails this
            ' check.
            Assert.Empty(msgs)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            Ctl(Of CheckBox)(f, "chkPreview").Checked = False
            Assert.Contains("出力しました", WithMessages(f, Sub() Invoke(f, "SubF11Syori"), Sub(texts) Application.DoEvents()))
        End Using
        ' The file must be in outDir, not directly in m_dir; the failure message lists every file
        ' under m_dir, including the out subfolder.
        Assert.True(File.Exists(Path.Combine(outDir, "ORDER CONFIRMATION(ZT Overseas Co_受注No990420).xlsx")), String.Join(", ", Directory.GetFiles(m_dir, "*", SearchOption.AllDirectories)))
    End Sub

    <Fact>
    Public Sub Excel_RefusesWithoutSelection()
        Using f As New FRM_DL42_001()
            f.Show()
            Application.DoEvents()
            ' No search and no selection have happened, so F11 must refuse; the message only has
            ' to start with the refusal text.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF11Syori"), Sub(texts) Application.DoEvents())
            Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.StartsWith("出力対象データが選択されていません"))
        End Using
    End Sub

End Class
