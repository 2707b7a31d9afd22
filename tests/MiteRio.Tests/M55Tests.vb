Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' 095 仕入先別商品単価登録（M55）：出力（F10）のテキスト出力は、仕入先コード・略名の列に、単価の行の仕入先を出す。
''' 画面は Main と同じく New FRM_M55_001 で作って表示し、F10 と同じく仕入先・単価区分を入れた FRM_M55_002 の出力項目とテキスト作成の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。仕入先 ZT55・商品 ZT551/ZT552 と単価を入れ、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M55Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_SIR As String = "ZT55"

    Public Sub New()
        MyBase.New("M55", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM M55_SIRSK_HIN_TNK WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT55%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Text_WritesTheSupplierOfEachPriceRow()
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, SIME_YMD1, OYA_FL, GENKAKE_FL, TAX_PROC_FL, TUKA_CD, SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, 'Sup55', 'Sup55', 1, 99, 1, 1, 0, 'JPY', '0', '0', '0', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))))
        For Each hin As String In New String() {"ZT551", "ZT552"}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, KAZEI_SIRCD, KAZEI_URICD, HIRI_SUR, SIYO_KBN, TANI_NM, JUR_TANI_NM, G_TANKA_FL, TUKA_CD, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @hin, @hin, @hin, 'Q2', 'A2', 1, 1, '個', 'kg', 'P', 'JPY', GETDATE(), GETDATE())",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@hin", hin))))
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO M55_SIRSK_HIN_TNK (KAISYA_CD, HIN_CD, SIRSK_CD, TANKA_FL, SIR_TNK_NUKI, SIR_TNK_KOMI, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, @hin, @cd, 'P', 100, 110, '9999', GETDATE(), GETDATE())",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@hin", hin), New SqlParameter("@cd", C_SIR))))
        Next

        Dim file As String = Path.Combine(m_dir, "m55.txt")
        Dim f As FRM_M55_001 = Nothing
        WithMessages(Nothing, Sub() f = New FRM_M55_001(), Sub(texts)
                                                             End Sub)
        Using f
            f.Show()
            Application.DoEvents()
            'F10 と同じく出力画面に仕入先・単価区分（数量）を入れる
            Using f2 As New FRM_M55_002()
                f2.txtSirskCd.Text = C_SIR
                f2.cboTnkFl.Items.Clear()
                f2.cboTnkFl.AddList("数量", "P")
                f2.cboTnkFl.AddList("重量", "K")
                f2.cboTnkFl.SelectedIndex = 0
                f2.Show()
                Application.DoEvents()
                Dim cols As New List(Of MstDef.gtypMstListKoumoku)
                Invoke(f2, "CreateKoumokuList", cols)
                Dim args As Object() = {cols.Take(2).ToList(), file, True, vbTab, "", ""}
                Dim rtn As Object = Nothing
                WithMessages(f2, Sub() rtn = f2.GetType().GetMethod("MakeTxt", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f2, args), Sub(texts)
                                                                                                                                              End Sub)
                Assert.True(CInt(rtn) = 0, CStr(args(5)))
            End Using
        End Using

        Dim lines As String() = IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("shift_jis"))
        Assert.Equal({"仕入先コード" & vbTab & "仕入先略名", C_SIR & vbTab & "Sup55", C_SIR & vbTab & "Sup55"}, lines)
    End Sub

End Class
