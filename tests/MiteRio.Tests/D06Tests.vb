' Drives the order entry screen FRM_D06_001 and checks that F5 writes a new order to D06_JYU_HD
' and D07_JYU_BD. AddMasters inserts a ZT06 customer and product. SaveNewOrder shows the form,
' enters customer, staff and one detail line, then invokes F5. The test reads the saved header and
' detail back with one join. Cleanup deletes everything keyed by the ZT06 codes afterwards.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 105 受注入力（D06）：新規の受注伝票を更新（F5）で受注ヘッダ（D06_JYU_HD）と明細（D07_JYU_BD）に書くこと。
''' 画面は Main と同じく New FRM_D06_001 で作って表示し、得意先を入れて Enter（新規入力へ）、担当者を入れ、
''' 1行目の商品コード・受注数量・受注単価を画面のエディタから入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 得意先・商品はコード ZT06 で始まる行を作り、その得意先の受注伝票とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D06Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Codes start with ZT06, which matches the LIKE 'ZT06%' filters in Cleanup.
    ''' </summary>
    Private Const C_TOK As String = "ZT06C"
    Private Const C_HIN As String = "ZT06H"

    Public Sub New()
        MyBase.New("D06", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Order numbers are found through the header table, so D06_JYU_HD is deleted last in the
        ' loop below. Deleting it first would orphan the detail and log rows.
        Const C_JDATA As String = "(SELECT JDATA_NO FROM D06_JYU_HD WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT06%')"
        For Each tbl As String In New String() {"D07_JYU_BD", "DR07_JYU_BD_LOG", "DR06_JYU_HD_LOG", "D06_JYU_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND JDATA_NO IN " & C_JDATA, 0, New SqlParameter("@kai", C_KAI))
        Next
        ' Masters go after the orders that refer to them.
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT06%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT06%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>請求先を兼ねる得意先（円・掛）と商品（数量単価 P、原単価 600、課税売上 A2、倉庫 0001）を1件ずつ</summary>
    Private Shared Sub AddMasters()
        ' This customer row differs from D01's: it also fills TOKSK_NM2, SIME_TYPE, JIGYOU_CD and
        ' NYUKIN_GRP_KBN, and passes string zeros for its type columns. The insert must return 0.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SIME_TYPE, SIME_YMD1, SIYO_KBN, GENKAKE_FL," &
            " SEK_PRN_FL, JIGYOU_CD, SEIQ_SIM_YMD, NYUKIN_GRP_KBN, TUKA_CD, TOKSK_SYUBETU, JIDO_KOZA_SYU, SIME_TIME, KAKUTEI_TIME, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, '', @nm, 0, 99, 1, 1, 1, '', '20261099', '', 'JPY', '0', '0', '2026/01/01 00:00', '2026/01/01 00:00', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK), New SqlParameter("@nm", "受注テスト得意先"))))
        ' Cost HGEN_TNK_NUKI = 600 is what makes the expected GEN_ZEIOFF 5 × 600 = 3000.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, JUR_TANI_NM, TANKA_FL, G_TANKA_FL, ZAI_TANKA_FL, KAZEI_URICD," &
            " KAZEI_SIRCD, SOUKO_CD, SIYO_KBN, HGEN_TNK_NUKI, HIRI_SUR, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, '個', 'kg', 'P', 'P', 'P', 'A2', 'Q2', '0001', 1, 600, 1, 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "受注テスト商品"))))
    End Sub

    ''' <summary>画面で新規の受注（商品 5 個 × 1000 円）を入れて F5：出たメッセージ</summary>
    Private Function SaveNewOrder() As List(Of String)
        Using f As New FRM_D06_001()
            ' Unlike the D01 helper, the whole entry runs inside WithMessages, so messages from
            ' the customer and staff steps are returned along with the F5 ones.
            Return WithMessages(f,
                Sub()
                    f.Show()
                    Application.DoEvents()
                    '得意先を入れて Enter：新規入力（明細の初期行）へ
                    Dim tok As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTokskCd")
                    tok.Text = C_TOK
                    ' Modified is set by hand because the text was assigned in code, before the
                    ' private KeyDown handler is invoked with Enter.
                    tok.Modified = True
                    Invoke(f, "txtTokskCd_KeyDown", tok, New KeyEventArgs(Keys.Enter))
                    Application.DoEvents()
                    Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
                    tan.Text = "9999"
                    tan.Modified = True
                    ' Validating is invoked directly, since no focus change raises it here.
                    Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
                    '1明細目：商品コード（項目3）・受注数量（項目16）・受注単価（項目24）
                    EnterCell(f, 3, C_HIN)
                    EnterCell(f, 16, 5D)
                    EnterCell(f, 24, 1000D)
                    Invoke(f, "SubF5Syori")
                End Sub)
        End Using
    End Function

    <Fact>
    Public Sub F5_NewOrder_WritesHeaderAndDetail()
        AddMasters()
        Dim msgs As List(Of String) = SaveNewOrder()
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.JYU_NO, H.TAN_CD, H.TOTAL_KIN, H.LINE_CNT, H.MNT_PG_ID, B.DENKU_CD, B.HIN_CD, B.SUR, B.TANKA, B.KIN, B.GEN_ZEIOFF" &
                                     " FROM D06_JYU_HD H INNER JOIN D07_JYU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.JDATA_NO = H.JDATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.TOKSK_CD = @cd", ds, "D06",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        Dim rows As DataRowCollection = ds.Tables("D06").Rows
        ' On failure, every collected message is shown in the assertion text.
        Assert.True(rows.Count = 1, String.Join(" / ", msgs))
        Assert.Equal("9999", rows(0)("TAN_CD").ToString.Trim)
        ' TOTAL_KIN = 5 × 1000 = 5000.
        Assert.Equal(5000D, CDec(rows(0)("TOTAL_KIN")))
        Assert.Equal(1, CInt(rows(0)("LINE_CNT")))
        Assert.Equal("D06", rows(0)("MNT_PG_ID").ToString.Trim)
        ' The slip class was never entered, so 410 is the default the screen gave the new line.
        Assert.Equal("410", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal(5D, CDec(rows(0)("SUR")))
        Assert.Equal(1000D, CDec(rows(0)("TANKA")))
        Assert.Equal(5000D, CDec(rows(0)("KIN")))
        ' 3000 = 5 units × the product's cost of 600.
        Assert.Equal(3000D, CDec(rows(0)("GEN_ZEIOFF")))
        ' The message must name the order number that was actually stored.
        Assert.Contains("受注No[" & rows(0)("JYU_NO").ToString.Trim & "]で登録しました。", msgs)
    End Sub

End Class
