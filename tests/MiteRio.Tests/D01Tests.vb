' Drives the quotation entry screen FRM_D01_001 end to end against the test database and checks
' what F5 and the DL41 Excel output write. Each test first calls AddMasters to insert a ZT01
' customer and product, and adds the C10 slip class only when it is missing. StartNewQuotation and
' SaveNewQuotation then type into the shown form and invoke its private handlers by name, in the
' order a user would. The tests then read D01_MIT_HD and D02_MIT_BD back with SQL. Cleanup removes
' every row keyed by the ZT01 codes, so tests in the FK01 collection do not see each other's data.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 104 見積入力（D01）：新規の見積を更新（F5）で見積ヘッダ（D01_MIT_HD）と明細（D02_MIT_BD）に書くこと。
''' 画面は Main と同じく New FRM_D01_001 で作って表示し、得意先を入れて Enter（新規入力へ）、担当者を入れ、
''' 1行目の商品コード・見積数量・見積単価を画面のエディタから入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 得意先・商品はコード ZT01 で始まる行を作り、その得意先の見積とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D01Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Both codes start with ZT01, so the LIKE 'ZT01%' filters in Cleanup catch them and every
    ''' quotation made for this customer.
    ''' </summary>
    Private Const C_TOK As String = "ZT01C"
    Private Const C_HIN As String = "ZT01H"

    Public Sub New()
        MyBase.New("D01", C_KAI)
    End Sub

    ''' <summary>
    ''' Set only when AddMasters inserted C10 itself, so Cleanup deletes C10 only in that case and
    ''' leaves a C10 row from the base data in place.
    ''' </summary>
    Private m_addedDenku As Boolean = False

    Protected Overrides Sub Cleanup()
        ' The subquery finds the quotation numbers through the header table, so it must still
        ' match while the other tables are cleared.
        Const C_MDATA As String = "(SELECT MDATA_NO FROM D01_MIT_HD WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT01%')"
        ' The header D01_MIT_HD comes last: deleting it first would empty the subquery, and the
        ' detail and log rows would then stay behind.
        For Each tbl As String In New String() {"D02_MIT_BD", "DR02_MIT_BD_LOG", "DR01_MIT_HD_LOG", "D01_MIT_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND MDATA_NO IN " & C_MDATA, 0, New SqlParameter("@kai", C_KAI))
        Next
        ' Masters are removed only after the quotations that refer to them.
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT01%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT01%'", 0, New SqlParameter("@kai", C_KAI))
        ' Skipped when C10 came from the base data, so a shared row is never deleted.
        If m_addedDenku Then
            FK01.gcnnMain.RunSql("DELETE FROM C06_DENKU WHERE KAISYA_CD = @kai AND DENKU_CD = 'C10'", 0, New SqlParameter("@kai", C_KAI))
            m_addedDenku = False
        End If
        ' Also clears operation-log and active-program rows whose TANID starts with ZT, for
        ' company 0001.
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>請求先を兼ねる得意先（円・掛）と商品（数量単価 P、原単価 600、課税売上 A2、倉庫 0001）を1件ずつ。明細の既定の伝区 C10 が無ければそれも</summary>
    Private Sub AddMasters()
        Dim ds As New DataSet
        ' A non-zero result from this lookup is taken as C10 being absent for the company, and
        ' only then is it inserted.
        If FK01.gcnnMain.ExecuteAdapter("SELECT DENKU_CD FROM C06_DENKU WHERE KAISYA_CD = @kai AND DENKU_CD = 'C10'", ds, "DK",
                                        New SqlParameter("@kai", C_KAI)) <> 0 Then
            ' The insert must return 0, or the test stops here, before the flag is set and before
            ' any screen work.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DEN_BNR_CD, DENKU_NM, DENKU_RM, ZEIDEN_FL, TANKA_UPD_FL, GYOMU_FL, GENKAKE_FL," &
                " SUR_FUGO, TANKA_FUGO, KNG_FUGO, BNR_FUGO, URIK_FUGO, KAIK_FUGO, MUKE_FUGO, MHAR_FUGO, ZAIK_FUGO, SIWAKE_FL, UTIWAKE_FL," &
                " SIYO_KBN, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, 'C10', 'C', @nm, @nm, 0, 0, 1, 1, 1, 1, 1, 1, 1, 0, 0, 0, 0, 0, 0," &
                " 1, 0, '9999', GETDATE(), GETDATE())",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@nm", "見積C10"))))
            ' Recorded only after a successful insert, so Cleanup never deletes a C10 row it did
            ' not create.
            m_addedDenku = True
        End If
        ' The customer's SEQSK_CD is its own code. A non-zero return fails the test before the
        ' screen opens.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_YMD1, SIYO_KBN, GENKAKE_FL, SEK_PRN_FL," &
            " SEIQ_SIM_YMD, TUKA_CD, TOKSK_SYUBETU, JIDO_KOZA_SYU, KAKUTEI_TIME, SIME_TIME, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, @nm, 99, 1, 1, 1, '20261099', 'JPY', 0, 0, '2026/01/01 00:00', '2026/01/01 00:00', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK), New SqlParameter("@nm", "見積テスト得意先"))))
        ' The product's HGEN_TNK_NUKI of 600 is what the saved detail's GEN_ZEIOFF is checked
        ' against: 5 × 600 = 3000.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, JUR_TANI_NM, TANKA_FL, G_TANKA_FL, ZAI_TANKA_FL, KAZEI_URICD," &
            " KAZEI_SIRCD, SOUKO_CD, SIYO_KBN, HGEN_TNK_NUKI, HIRI_SUR, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, '個', 'kg', 'P', 'P', 'P', 'A2', 'Q2', '0001', 1, 600, 1, 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "見積テスト商品"))))
    End Sub

    ''' <summary>画面を表示し、得意先を入れて Enter（新規入力・明細の初期行へ）、担当者を入れる</summary>
    Private Shared Sub StartNewQuotation(ByVal f As FRM_D01_001)
        ' The form must be shown and its messages pumped before its controls are driven, the same
        ' way Main starts it.
        f.Show()
        Application.DoEvents()
        Dim tok As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTokskCd")
        tok.Text = C_TOK
        ' Modified is set by hand because the text was assigned in code, and the handler may skip
        ' an unmodified box.
        tok.Modified = True
        ' The private KeyDown handler is invoked with Enter, which moves the form into new entry
        ' with its first detail line ready.
        Invoke(f, "txtTokskCd_KeyDown", tok, New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
        Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
        tan.Text = "9999"
        tan.Modified = True
        ' The Validating handler is called directly with a fresh CancelEventArgs, since no focus
        ' change happens to raise it.
        Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
    End Sub

    ''' <summary>画面で新規の見積（商品 5 個 × 1000 円、PI_Nebiki が 0 でなければ値引き欄にその額）を入れて F5：出たメッセージ</summary>
    Private Function SaveNewQuotation(Optional ByVal PI_Nebiki As Decimal = 0D) As List(Of String)
        ' The Using block disposes the form even when an assertion inside fails.
        Using f As New FRM_D01_001()
            StartNewQuotation(f)
            '明細の見出しは見積の項目（数量・単価の列）
            Dim hd As FarPoint.Win.Spread.ColumnHeader = Ctl(Of FpSpread)(f, "spd1").ActiveSheet.ColumnHeader
            ' Header row 1, columns 7 and 10, must show the quotation captions, which confirms the
            ' grid was built for quotations before cells are filled.
            Assert.Equal("見積数量", hd.Cells(1, 7).Text)
            Assert.Equal("見積単価", hd.Cells(1, 10).Text)
            '1明細目：商品コード（項目4 HIN_CD）・見積数量（項目11 SUR）・見積単価（項目19 TANKA）
            EnterCell(f, 4, C_HIN)
            EnterCell(f, 11, 5D)
            EnterCell(f, 19, 1000D)
            ' The discount box is touched only for a non-zero amount, so the default call saves a
            ' plain 5 × 1000 quotation.
            If PI_Nebiki <> 0D Then
                Dim neb As Ctl_GcColorNum = Ctl(Of Ctl_GcColorNum)(f, "txtNebiki")
                neb.Value = PI_Nebiki
                neb.Modified = True
                Invoke(f, "txtNebiki_Validating", neb, New CancelEventArgs())
            End If
            ' Only messages raised during F5 are collected. Output from the earlier entry steps is
            ' not part of the returned list.
            Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
    End Function

    <Fact>
    Public Sub F5_NewQuotation_WritesHeaderAndDetail()
        AddMasters()
        ' SaveNewQuotation with no discount enters 5 units at 1000 each.
        Dim msgs As List(Of String) = SaveNewQuotation()
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.MIT_NO, H.TAN_CD, H.TOTAL_KIN, H.LINE_CNT, H.MNT_PG_ID, B.DENKU_CD, B.HIN_CD, B.SUR, B.TANKA, B.KIN, B.GEN_ZEIOFF" &
                                     " FROM D01_MIT_HD H INNER JOIN D02_MIT_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.MDATA_NO = H.MDATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.TOKSK_CD = @cd", ds, "D01",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        Dim rows As DataRowCollection = ds.Tables("D01").Rows
        ' Exactly one joined row means one header with one detail line for this customer.
        Assert.Equal(1, rows.Count)
        Assert.Equal("9999", rows(0)("TAN_CD").ToString.Trim)
        ' TOTAL_KIN equals 5 × 1000 = 5000, with no discount.
        Assert.Equal(5000D, CDec(rows(0)("TOTAL_KIN")))
        Assert.Equal("D01", rows(0)("MNT_PG_ID").ToString.Trim)
        Assert.Equal(1, CInt(rows(0)("LINE_CNT")))
        ' The detail's slip class was not entered, so C10 here is the screen's default for a new
        ' line.
        Assert.Equal("C10", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal(5D, CDec(rows(0)("SUR")))
        Assert.Equal(1000D, CDec(rows(0)("TANKA")))
        Assert.Equal(5000D, CDec(rows(0)("KIN")))
        ' 3000 = 5 units × the product's cost of 600 set in AddMasters.
        Assert.Equal(3000D, CDec(rows(0)("GEN_ZEIOFF")))
        ' The success message must quote the quotation number that was actually stored.
        Assert.Contains("見積No[" & rows(0)("MIT_NO").ToString.Trim & "]で登録しました。", msgs)
    End Sub

    ''' <summary>明細の摘要（項目21 のコンボ）で文字の先頭にカーソルがあるとき、← で左のセルへ移ること</summary>
    <Fact>
    Public Sub LeftKey_AtStartOfRemarks_MovesToPreviousCell()
        AddMasters()
        Using f As New FRM_D01_001()
            StartNewQuotation(f)
            EnterCell(f, 4, C_HIN)
            ' The private m_SpdInfo is read by reflection to find where item 21 sits on the grid.
            Dim info As SpdComm2.gtypSpdInfo = CType(GetType(FRM_D01_001).GetField("m_SpdInfo", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), SpdComm2.gtypSpdInfo)
            ' The editor is opened directly on item 21's Dan and Retu, bypassing navigation.
            Invoke(f, "ShowEditor", info.Fld(21).Dan, info.Fld(21).Retu, False, False)
            Dim cbo As GrapeCity.Win.Editors.GcComboBox = Ctl(Of GrapeCity.Win.Editors.GcComboBox)(f, "cboEditor_Bikou")
            cbo.Text = "ABC"
            ' A caret at position 0 with no selection is the case under test: with the caret
            ' inside the text, Left would move within the text instead.
            cbo.Select(0, 0)
            Invoke(f, "FncItiranKeyDown", cbo, New KeyEventArgs(Keys.Left))
            ' Passes when the current column, read from the private m_curCol, is no longer item
            ' 21's column, which means Left left the remarks cell.
            Assert.NotEqual(info.Fld(21).Retu, CInt(GetType(FRM_D01_001).GetField("m_curCol", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
        End Using
    End Sub

    ''' <summary>値引き -500 を入れた新規の見積を F5：見積金額合計（TOTAL_KIN）は明細 5000 に値引き行 -500 を1度だけ足した 4500</summary>
    <Fact>
    Public Sub F5_NewQuotationWithDiscount_TotalCountsDiscountOnce()
        AddMasters()
        ' Worked case: detail 5000 plus a discount line of -500 gives 4500. Counting the discount
        ' twice would give 4000.
        Dim msgs As List(Of String) = SaveNewQuotation(-500D)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT TOTAL_KIN FROM D01_MIT_HD WHERE KAISYA_CD = @kai AND TOKSK_CD = @cd", ds, "D01",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        ' When the save fails, the F5 messages are shown in the assertion text.
        Assert.True(ds.Tables("D01").Rows.Count = 1, String.Join(" / ", msgs))
        Assert.Equal(4500D, CDec(ds.Tables("D01").Rows(0)("TOTAL_KIN")))
    End Sub

    ''' <summary>004 海外文書(見積)（DL41）：海外の得意先の見積を見積No の範囲で検索し、エクセル（F11）で見積書のファイルを書くこと</summary>
    <Fact>
    Public Sub DL41_MitNoRange_WritesExcelQuotation()
        AddMasters()
        ' The customer is flagged GAIKOKU_FL = 1 before saving, so the quotation is found by the
        ' DL41 search.
        FK01.gcnnMain.RunSql("UPDATE M32_TOKSK SET GAIKOKU_FL = 1 WHERE KAISYA_CD = @kai AND TOKSK_CD = @cd", 0,
                             New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        SaveNewQuotation()
        Dim ds As New DataSet
        ' A 0 result is taken to mean the saved quotation was found. Its number then bounds the
        ' DL41 search on both ends.
        Assert.Equal(0, FK01.gcnnMain.ExecuteAdapter("SELECT MIT_NO FROM D01_MIT_HD WHERE KAISYA_CD = @kai AND TOKSK_CD = @cd", ds, "D01",
                                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK)))
        Dim mitNo As String = ds.Tables("D01").Rows(0)("MIT_NO").ToString.Trim
        'DL41 として（その帳票の型を実行ファイルの場所から読み、出力先はこのテストのフォルダ）
        FK01.gstrPgID = "DL41"
        FK01.gstrPgNm = "海外文書(見積)"
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = IO.Path.GetDirectoryName(GetType(D01Tests).Assembly.Location)
        Using f As New FRM_DL41_001()
            f.Show()
            Application.DoEvents()
            ' Searching from the same number to the same number limits the result to this one
            ' quotation.
            Ctl(Of RadioButton)(f, "rdoHakkoAll").Checked = True
            Ctl(Of Ctl_GcColorText)(f, "txtMitNoFr").Text = mitNo
            Ctl(Of Ctl_GcColorText)(f, "txtMitNoTo").Text = mitNo
            Ctl(Of CheckBox)(f, "chkPreview").Checked = False   '出力後にファイルを開かない
            ' Messages are pumped while the search runs, and no message at all is expected.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", f, EventArgs.Empty), Sub(texts) Application.DoEvents())
            Assert.Empty(msgs)
            ' One grid row means the search found exactly the quotation just saved.
            Assert.Equal(1, Ctl(Of FpSpread)(f, "spdBody").ActiveSheet.RowCount)
            msgs = WithMessages(f, Sub() Invoke(f, "SubF11Syori"), Sub(texts) Application.DoEvents())
            ' Null entries are dropped, and exactly one message, 出力しました, must remain.
            Assert.Equal(New String() {"出力しました"}, msgs.Where(Function(m) m IsNot Nothing).ToArray())
        End Using
        ' The file name is built from the customer name and the quotation number, and the file is
        ' written under m_dir.
        Assert.True(IO.File.Exists(IO.Path.Combine(m_dir, "QUOTATION(見積テスト得意先_見積No" & mitNo & ").xlsx")))
    End Sub

End Class
