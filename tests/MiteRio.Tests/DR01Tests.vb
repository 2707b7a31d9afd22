' Tests the estimate update-history inquiry screen. AddEstimate inserts estimate 990601 as a
' current header and detail (amount 2,100) plus one earlier logged version (1,500). One test types
' the number and calls the Enter handler, then steps back a version; the others pass the data
' number as the third startup argument so the form loads it when shown. Cleanup deletes the 990601
' rows from all four tables and the ZT% log rows, and puts back the startup arguments captured
' when the test instance was created.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 069 見積更新履歴照会（DR01）：見積No を入れて Enter で見積の更新履歴（変更前のログと今の見積）を最新の版から出し、
''' 前の版へ移れること。呼出し元と同じくデータNo を起動引数にして開くと、その見積をすぐ出し、無いデータNo なら断ること。
''' 画面は Main と同じく New FRM_DR01_001 で作って表示し、見積No 欄の Enter・移動ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に見積（データNo・見積No 990601）とその変更前のログを作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DR01Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Captured when the instance is created, before any test overwrites the shared global.
    ''' </summary>
    Private ReadOnly m_param As String() = FK01.gstrAddParam

    Public Sub New()
        MyBase.New("DR01", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D01_MIT_HD", "D02_MIT_BD", "DR01_MIT_HD_LOG", "DR02_MIT_BD_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND MDATA_NO = 990601", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        ' The arguments are restored only when some were captured.
        If m_param IsNot Nothing Then FK01.gstrAddParam = m_param
    End Sub

    Private Shared Sub AddEstimate()
        ' The column lists are left open so the log inserts can add LOG_FL or MNT_YMD before the
        ' closing parenthesis.
        Const C_HD As String = "(KAISYA_CD, MDATA_NO, MIT_NO, TOKSK_CD, DEN_YMD, KENMEI, TUKA_CD, TAN_CD, CNTER, INPMAN, TRK_YMD, MNT_YMD"
        Const C_BD As String = "(KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, CNTER"
        ' The current version has 7 × 300 = 2,100 and the log version 5 × 300 = 1,500; the grid
        ' shows these as "2,100" and "1,500".
        For Each sql As String In New String() {
                "INSERT INTO D01_MIT_HD " & C_HD & ") VALUES (@kai, 990601, '   990601', 'ZT01', '20261210', 'Ｚ見積件名新', 'JPY', '9999', 1, '9999', '2026-12-10 09:00:00', '2026-12-11 09:00:00')",
                "INSERT INTO D02_MIT_BD " & C_BD & ") VALUES (@kai, 990601, 1, 1, 'ZT01H', 'Ｚ見積品', 7, 300, 2100, 1)",
                "INSERT INTO DR01_MIT_HD_LOG " & C_HD & ", LOG_FL) VALUES (@kai, 990601, '   990601', 'ZT01', '20261210', 'Ｚ見積件名旧', 'JPY', '9999', 0, '9999', '2026-12-10 09:00:00', '2026-12-10 09:00:00', 1)",
                "INSERT INTO DR02_MIT_BD_LOG " & C_BD & ", MNT_YMD) VALUES (@kai, 990601, 1, 1, 'ZT01H', 'Ｚ見積品', 5, 300, 1500, 0, '2026-12-10 09:00:00')"}
            ' Every insert has to succeed, or the test stops before the form opens.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    Private Shared Function Cells(ByVal PI_Form As Form) As List(Of String)
        Dim sh As SheetView = Ctl(Of FpSpread)(PI_Form, "spd1").ActiveSheet
        ' Flattens the grid row by row into trimmed cell texts, so an assertion can look for a
        ' value anywhere in it.
        Return (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text.Trim).ToList()
    End Function

    <Fact>
    Public Sub Enter_ShowsTheNewestVersion_AndMovePreviousShowsTheEarlierOne()
        AddEstimate()
        ' A single empty argument carries no data number, so the form waits for an estimate
        ' number.
        FK01.gstrAddParam = New String() {""}
        Using f As New FRM_DR01_001()
            f.Show()
            Application.DoEvents()
            Dim txt As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtMitNo")
            Dim msgs As List(Of String) = WithMessages(f,
                Sub()
                    txt.Text = "990601"
                    ' Modified is set as typing would set it, then the KeyDown handler is called
                    ' directly with Return.
                    txt.Modified = True
                    Invoke(f, "txtMitNo_KeyDown", txt, New KeyEventArgs(Keys.Return))
                End Sub, Sub(texts) Application.DoEvents())
            ' Empty message texts are ignored; any real message fails the test.
            Assert.Empty(msgs.Where(Function(m) Not String.IsNullOrEmpty(m)))
            Assert.Equal("ZT01", Ctl(Of Label)(f, "lblTokskCd").Text.Trim)
            ' Two versions: the current estimate and its one log row.
            Assert.Equal("2", Ctl(Of Label)(f, "lblRirekiCnt").Text.Trim)
            Assert.Equal("Ｚ見積件名新", Ctl(Of Label)(f, "lblKenmei").Text.Trim)
            Assert.Contains("2,100", Cells(f))
            ' Moving back one version has to replace both the title and the detail amounts.
            Invoke(f, "btnMove_Click", Ctl(Of Button)(f, "btnMovePrevious"), EventArgs.Empty)
            Assert.Equal("Ｚ見積件名旧", Ctl(Of Label)(f, "lblKenmei").Text.Trim)
            Assert.Contains("1,500", Cells(f))
            Assert.DoesNotContain("2,100", Cells(f))
        End Using
    End Sub

    ''' <summary>データNo PI_DataNo を起動引数にして画面を表示し、PI_Check で見る。出たメッセージを返す</summary>
    Private Shared Function Open(ByVal PI_DataNo As Integer, ByVal PI_Check As Action(Of FRM_DR01_001)) As List(Of String)
        ' Only the third argument is filled: the data number.
        FK01.gstrAddParam = New String() {"", "", CStr(PI_DataNo)}
        Using f As New FRM_DR01_001()
            Dim msgs As List(Of String) = WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents())
            PI_Check(f)
            Return msgs.Where(Function(m) Not String.IsNullOrEmpty(m)).ToList()
        End Using
    End Function

    <Fact>
    Public Sub QuickDisplay_ShowsTheEstimateOfTheDataNo()
        AddEstimate()
        Dim msgs As List(Of String) = Open(990601,
            Sub(f)
                Assert.Equal("990601", Ctl(Of Control)(f, "txtMitNo").Text.Trim)
                Assert.Equal("Ｚ見積件名新", Ctl(Of Label)(f, "lblKenmei").Text.Trim)
                Assert.Contains("Ｚ見積品", Cells(f))
            End Sub)
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub QuickDisplay_RefusesADataNoWithoutEstimate()
        ' AddEstimate is not called, so 990601 does not exist and the check does nothing.
        Dim msgs As List(Of String) = Open(990601, Sub(f) Exit Sub)
        Assert.Contains(msgs, Function(m) m.StartsWith("指定された見積伝票は存在しません。"))
    End Sub

End Class
