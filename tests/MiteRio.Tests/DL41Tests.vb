' Tests the foreign quotation list screen FRM_DL41_001. One test inserts a foreign customer with
' one quotation header and one detail, sets the rdoHakkoYet option and the customer code, and
' calls the search handler. It then expects one row with the quotation's number, customer name and
' subject. The other test types a reversed number range and expects a refusal message with the
' spread left hidden. Messages collects the message texts shown during a call, and Cleanup deletes
' the inserted rows and the log and active-program rows of ZT users.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 004 海外文書(見積)（DL41）：検索（F1）が外国の得意先の未発行の見積を一覧に出すこと、見積No の範囲が逆なら検索しないこと。
''' 画面は Main と同じく New FRM_DL41_001 で作って表示し、条件を入れて検索ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' F11 エクセルはここでは試さない。
''' 会社 0001 に得意先 ZT41（外国）と見積（データNo 990041）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DL41Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        ' Unlike the DL21, DL42 and DL43 tests, only the program id and the company are passed to
        ' the base constructor.
        MyBase.New("DL41", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Results are not checked, so cleanup also passes after the reversed-range test, which
        ' inserts nothing.
        FK01.gcnnMain.RunSql("DELETE FROM D01_MIT_HD WHERE KAISYA_CD = @kai AND MDATA_NO = 990041", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM D02_MIT_BD WHERE KAISYA_CD = @kai AND MDATA_NO = 990041", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT41'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>PI_Action を実行し、開いたメッセージボックスの文言を集めて閉じる（検索は同期で終わる）</summary>
    Private Shared Function Messages(ByVal PI_Main As Form, ByVal PI_Action As Action) As List(Of String)
        ' The callback given to WithMessages only runs DoEvents; nothing waits for work that might
        ' finish after the call.
        Return WithMessages(PI_Main, PI_Action, Sub(texts) Application.DoEvents())
    End Function

    <Fact>
    Public Sub Search_ListsTheUnissuedQuotationsOfTheCustomer()
        ' Rows are inserted inside this test rather than in the constructor, so the reversed-range
        ' test runs without them; the customer has GAIKOKU_FL 1 and the header starts with
        ' DEN_GAI_FL 0.
        For Each sql As String In New String() {
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, GAIKOKU_FL, CNTER) VALUES (@kai, 'ZT41', 'ZT Trading', 'ZT', 1, 0)",
                "INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, TOKSK_CD, TOKSK_NM1, DEN_YMD, KENMEI, TAN_CD, INPMAN, MIT_STATE, DEN_GAI_FL, CHG_YMD, CNTER) " &
                    "VALUES (@kai, 990041, '990041', 'ZT41', 'ZT Trading', '20261210', 'Pumps', '9999', '9999', 1, 0, '2026-12-10', 0)",
                "INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, DENKU_CD, LOSS_FL, CNTER) VALUES (@kai, 990041, 1, '110', 0, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As New FRM_DL41_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of RadioButton)(f, "rdoHakkoYet").Checked = True
            Ctl(Of Control)(f, "txtTokskCd").Text = "ZT41"
            ' The search handler is called by name with a Nothing sender instead of clicking the
            ' button.
            Dim msgs As List(Of String) = Messages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty))
            Assert.Empty(msgs)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            ' Every column of the first row is gathered, so the checks do not depend on which
            ' column holds the number, the name or the subject.
            Dim cells As List(Of String) = Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(0, c).Text.Trim).ToList()
            Assert.Contains("990041", cells)
            Assert.Contains("ZT Trading", cells)
            Assert.Contains("Pumps", cells)
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedQuotationNoRange()
        Using f As New FRM_DL41_001()
            f.Show()
            Application.DoEvents()
            ' From 5 and to 3 form a reversed range; this check needs no data rows.
            Ctl(Of Control)(f, "txtMitNoFr").Text = "5"
            Ctl(Of Control)(f, "txtMitNoTo").Text = "3"
            Dim msgs As List(Of String) = Messages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty))
            Assert.Contains("見積Noの範囲指定が不正です", msgs)
            ' A spread that stays invisible is taken to mean that no result was shown.
            Assert.False(Ctl(Of FpSpread)(f, "spdBody").Visible)
        End Using
    End Sub
End Class
