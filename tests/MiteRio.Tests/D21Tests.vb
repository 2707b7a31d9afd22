Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 107 発注入力（D21）：新規の発注伝票を更新（F5）で発注ヘッダ（D21_HTU_HD）と明細（D22_HTU_BD）に書くこと。
''' 画面は Main と同じく New FRM_D21_001 で作って表示し、仕入先を入れて Enter（新規入力へ）、納入期日・担当者を入れ、
''' 1行目の商品コード・発注数量・発注単価を画面のエディタから入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 仕入先・商品はコード ZT21 で始まる行を作り、その仕入先の発注伝票とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D21Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_SIR As String = "ZT21S"
    Private Const C_HIN As String = "ZT21H"

    Public Sub New()
        MyBase.New("D21", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        Const C_HDATA As String = "(SELECT HDATA_NO FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT21%')"
        For Each tbl As String In New String() {"D22_HTU_BD", "DR22_HTU_BD_LOG", "DR21_HTU_HD_LOG", "D21_HTU_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND HDATA_NO IN " & C_HDATA, 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT21%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT21%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>自身が支払先の仕入先（円・掛・請求時外税）と商品（数量単価 P、仕入課税 Q2、倉庫 0001）を1件ずつ</summary>
    Private Shared Sub AddMasters()
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, OYA_FL, SIME_YMD1, SIYO_KBN, GENKAKE_FL, TAX_PROC_FL," &
            " SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, @nm, 1, 99, 1, 1, 0, '0', '0', '0', 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR), New SqlParameter("@nm", "発注テスト仕入先"))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, JUR_TANI_NM, TANKA_FL, G_TANKA_FL, ZAI_TANKA_FL, KAZEI_URICD," &
            " KAZEI_SIRCD, SOUKO_CD, SIYO_KBN, HSIR_TNK_NUKI, HIRI_SUR, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, '個', 'kg', 'P', 'P', 'P', 'A2', 'Q2', '0001', 1, 250, 1, 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "発注テスト商品"))))
    End Sub

    <Fact>
    Public Sub F5_NewOrder_WritesHeaderAndDetail()
        AddMasters()
        Dim nouki As Date = Date.Today.AddDays(7)
        Dim msgs As List(Of String)
        Using f As New FRM_D21_001()
            f.Show()
            Application.DoEvents()
            '仕入先を入れて Enter：新規入力（明細の初期行）へ
            Dim sir As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirskCd")
            sir.Text = C_SIR
            sir.Modified = True
            Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            Dim ymd As Ctl_GcColorDate = Ctl(Of Ctl_GcColorDate)(f, "txtNoukiYmd")
            ymd.Value = nouki
            ymd.Modified = True
            Invoke(f, "txtNoukiYmd_Validated", ymd, EventArgs.Empty)
            Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
            tan.Text = "9999"
            tan.Modified = True
            Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
            '1明細目：商品コード（項目3）・発注数量（項目12）・発注単価（項目18）
            EnterCell(f, 3, C_HIN)
            EnterCell(f, 12, 10D)
            EnterCell(f, 18, 250D)
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using

        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.HTU_NO, H.TAN_CD, H.MNT_PG_ID, H.NOUKI_YMD AS H_NOUKI, B.DENKU_CD, B.HIN_CD, B.KAZEI_CD, B.SUR, B.TANKA, B.KIN, B.ZEI, B.NOUKI_YMD" &
                                     " FROM D21_HTU_HD H INNER JOIN D22_HTU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.HDATA_NO = H.HDATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd", ds, "D21",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        Dim rows As DataRowCollection = ds.Tables("D21").Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal("9999", rows(0)("TAN_CD").ToString.Trim)
        Assert.Equal("D21", rows(0)("MNT_PG_ID").ToString.Trim)
        Assert.Equal(nouki.ToString("yyyyMMdd"), rows(0)("H_NOUKI").ToString.Trim)
        Assert.Equal("010", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal("Q2", rows(0)("KAZEI_CD").ToString.Trim)
        Assert.Equal(10D, CDec(rows(0)("SUR")))
        Assert.Equal(250D, CDec(rows(0)("TANKA")))
        Assert.Equal(2500D, CDec(rows(0)("KIN")))
        Assert.Equal(250D, CDec(rows(0)("ZEI")))
        Assert.Equal(nouki.ToString("yyyyMMdd"), rows(0)("NOUKI_YMD").ToString.Trim)
        Assert.Contains("発注No[" & rows(0)("HTU_NO").ToString.Trim & "]で登録しました。", msgs)
    End Sub

End Class
