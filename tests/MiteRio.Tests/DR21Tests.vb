' Tests the purchase-order reference screen. Each test inserts its own data: supplier ZT24 and a
' slip-level external-tax order 990024 to check the displayed tax and total, or registration and
' modification log rows plus the current order to check history navigation from the menu. One test
' opens a number that does not exist and expects a refusal. Cleanup removes rows for 990024 and
' ZT24 from every table it touched, and the ZT% log rows, then puts back the startup arguments
' captured when the instance was created.
Option Explicit On

Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 024 発注参照（DR21）：データNoで開いた伝票毎外税の発注は、外税計に明細の税の合計を、合計にその税込みの金額を出す（D21 の保存どおり）。
''' 無いデータNo なら「存在しません」と断る。
''' メニューから（データNo なし）開くと発注No の入力を待ち、入れた発注の更新履歴を出して |&lt; で最初の版へ移る。
''' 画面は Main と同じく起動引数（呼出し元・データNo）を入れて New FRM_DR21_001 で作って表示する（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。仕入先 ZT24 と発注（データNo 990024）とそのログを入れ、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DR21Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_SIR As String = "ZT24"
    Private Const C_HDATA_NO As Integer = 990024
    ''' <summary>
    ''' Captured when the instance is created, before any test overwrites the shared global.
    ''' </summary>
    Private ReadOnly m_param As String() = FK01.gstrAddParam

    Public Sub New()
        MyBase.New("DR21", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D22_HTU_BD", "D21_HTU_HD", "DR22_HTU_BD_LOG", "DR21_HTU_HD_LOG"}
            ' Both tests use the same data number, so one delete per table covers them.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND HDATA_NO = @no", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_HDATA_NO))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        ' The arguments are restored only when some were captured.
        If m_param IsNot Nothing Then FK01.gstrAddParam = m_param
    End Sub

    <Fact>
    Public Sub QuickDisplay_SlipTaxOrder_ShowsTaxAndTotalWithTax()
        ' TAX_PROC_FL 1 on the supplier as well as on the order header.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, SIME_YMD1, OYA_FL, GENKAKE_FL, TAX_PROC_FL, TUKA_CD, SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @cd, @cd, 1, 99, 1, 1, 1, 'JPY', '0', '0', '0', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))))
        '伝票毎外税（TAX_PROC_FL 1）の発注：金額 5,300、税 530
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, SIRSK_CD, GENKAKE_FL, TAX_PROC_FL, DEN_YMD, NOUKI_YMD, TAN_CD, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @no, '   990024', @cd, 1, 1, '20261201', '20261210', '9999', 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_HDATA_NO), New SqlParameter("@cd", C_SIR))))
        ' One line: amount 5,300 and tax 530, stored in ZEI; the screen should show 530 and 5,300
        ' + 530 = 5,830.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SUR, TANKA, KIN, ZEIOFF, ZEI, KAZEI_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @no, 1, 1, '210', 'ZT24H', 10, 530, 5300, 5300, 530, 'Q2', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_HDATA_NO))))

        Dim saved As String() = FK01.gstrAddParam
        Try
            ' The second argument is "0" and the third is the data number.
            FK01.gstrAddParam = New String() {"", "0", CStr(C_HDATA_NO)}
            Dim f As FRM_DR21_001 = Nothing
            ' The form is created inside the action, so messages raised while it is built are
            ' caught as well; no handler is passed for the message texts.
            Dim msgs As List(Of String) = WithMessages(Nothing, Sub()
                                                                    f = New FRM_DR21_001()
                                                                    f.Show()
                                                                    Application.DoEvents()
                                                                End Sub, Sub(texts)
                                                                         End Sub)
            ' Disposes the form that the action created.
            Using f
                Assert.Empty(msgs.Where(Function(m) Not String.IsNullOrEmpty(m)))
                Assert.Equal("530", Ctl(Of Label)(f, "lblZeiSum").Text.Trim)
                Assert.Equal("5,830", Ctl(Of Label)(f, "lblGokeiKin").Text.Trim)
            End Using
        Finally
            ' Restored in Finally even when an assertion fails.
            FK01.gstrAddParam = saved
        End Try
    End Sub

    ''' <summary>データNo PI_DataNo を起動引数にして画面を表示し、PI_Check で見る。出たメッセージを返す</summary>
    Private Shared Function Open(ByVal PI_DataNo As Integer, ByVal PI_Check As Action(Of Form)) As List(Of String)
        FK01.gstrAddParam = New String() {"", "", CStr(PI_DataNo)}
        Using f As New FRM_DR21_001()
            Dim msgs As List(Of String) = WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents())
            PI_Check(f)
            ' Messages are returned unfiltered and may include Nothing, which is why the caller
            ' checks for it.
            Return msgs
        End Using
    End Function

    <Fact>
    Public Sub Open_RefusesADataNoWithoutOrder()
        ' No order is inserted, so 990024 does not exist.
        Dim msgs As List(Of String) = Open(990024, Sub(f) Exit Sub)
        Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.StartsWith("指定された発注伝票は存在しません。"))
    End Sub

    <Fact>
    Public Sub FromTheMenu_HtuNoEnter_ShowsTheHistory_FirstButtonShowsTheFirstVersion()
        '12/1 に登録（Ｚ件名旧）し 12/2 に修正（Ｚ件名新）した発注：D21 が書くとおり、登録と修正のログと今の発注
        For Each tbl As String() In {New String() {"DR21_HTU_HD_LOG", "DR22_HTU_BD_LOG", ", LOG_FL", ", 1", "Ｚ件名旧", "2026-12-01 10:00:00"},
                                     New String() {"DR21_HTU_HD_LOG", "DR22_HTU_BD_LOG", ", LOG_FL", ", 3", "Ｚ件名新", "2026-12-02 10:00:00"},
                                     New String() {"D21_HTU_HD", "D22_HTU_BD", "", "", "Ｚ件名新", "2026-12-02 10:00:00"}}
            ' tbl(2) and tbl(3) add LOG_FL only for the log rows, with 1 for registration and 3
            ' for modification.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO " & tbl(0) & " (KAISYA_CD, HDATA_NO, HTU_NO, SIRSK_CD, KENMEI, GENKAKE_FL, TAX_PROC_FL, DEN_YMD, NOUKI_YMD, TAN_CD, TUKA_CD, TRK_YMD, MNT_YMD" & tbl(2) & ")" &
                " VALUES (@kai, @no, '   990024', @cd, @ken, 1, 1, '20261201', '20261210', '9999', 'JPY', @mnt, @mnt" & tbl(3) & ")",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_HDATA_NO), New SqlParameter("@cd", C_SIR), New SqlParameter("@ken", tbl(4)), New SqlParameter("@mnt", CDate(tbl(5))))))
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO " & tbl(1) & " (KAISYA_CD, HDATA_NO, HMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SUR, TANKA, KIN, TRK_YMD, MNT_YMD) VALUES (@kai, @no, 1, 1, '210', 'ZT24H', 1, 100, 100, @mnt, @mnt)",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_HDATA_NO), New SqlParameter("@mnt", CDate(tbl(5))))))
        Next
        '発注Noの検索は今の発注と削除のログだけを返す：修正のログを足すと同じ発注が二度出て、入力のたびに選択画面が出た
        Dim found As New List(Of FK03Htu.HtuRecord)
        ' Returns 0 and exactly one match, even though the order has two log rows and a current
        ' row.
        Assert.Equal(0, FK03Htu.GetDenpyoLstWithLog("990024", found, ""))
        Assert.Single(found)
        ' A single empty argument means no data number, so the form waits for an order number.
        FK01.gstrAddParam = New String() {""}      'メニューからの起動：データNo なし
        Using f As New FRM_DR21_001()
            Assert.Empty(WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
            Dim no As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtHtuNo")
            no.Text = "990024"
            ' Modified is set as typing would set it before the KeyDown handler is called.
            no.Modified = True
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "txtHtuNo_KeyDown", no, New KeyEventArgs(Keys.Enter)), Sub(texts) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
            ' Three header rows exist, but the history shows two versions, with the newest title
            ' at position 2.
            Assert.Equal({"2", "2", "Ｚ件名新"}, {Ctl(Of Label)(f, "lblRirekiCnt").Text.Trim, Ctl(Of Label)(f, "lblRirekiPos").Text.Trim, Ctl(Of Label)(f, "lblKenmei").Text.Trim})
            Ctl(Of Button)(f, "btnMoveFirst").PerformClick()
            ' The first version carries the title from the registration log row.
            Assert.Equal({"1", "Ｚ件名旧"}, {Ctl(Of Label)(f, "lblRirekiPos").Text.Trim, Ctl(Of Label)(f, "lblKenmei").Text.Trim})
        End Using
    End Sub

End Class
