' Checks the data step of the daily transaction summary without showing a form. The test loads the
' search conditions and a progress form into shared fields of MDL_LU44_Main by reflection. It then
' calls SummaryDataLoader.GetData and looks for the seeded 711 move in the returned data set. Both
' fields are filled before the call.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 132 取引日計表（LU44）：集計（F1）のデータ取得で、入出庫は振替・入庫・出庫を UNION ALL した 1 文で読まれる（入庫 711 の金額がその行に出る）。
''' 集計が呼ぶ SummaryDataLoader.GetData を、Main の m_Joken（伝票日付）と進捗画面を入れて呼ぶ。
''' SQL Server の代替（stubs/sqlserver）と db/ の表が前提。入出庫伝票はテスト用の会社 ZT44 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU44Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT44"

    Public Sub New()
        MyBase.New("LU44", C_KAI, "ZT44", "ZTPC44", "取引日計表", PI_LoadLogin:=False)
        For Each sql As String In New String() {
                "INSERT INTO D41_NYUSYU_HD (KAISYA_CD,DATA_NO,DEN_YMD,DENKU_CD,JIGYOU_CD,CNTER) VALUES (@kai,990001,'20261210','711','',0)",
                "INSERT INTO D42_NYUSYU_BD (KAISYA_CD,DATA_NO,MEI_SEQ,DENKU_CD,SUR,KIN,CNTER) VALUES (@kai,990001,1,'711',5,5000,0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    ''' <summary>
    ''' Deletes every header and body row of company ZT44 with no key filter, since that company is
    ''' used only for test rows.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D41_NYUSYU_HD", "D42_NYUSYU_BD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Aggregate_ReadsTheStockMoves()
        Dim asm As Assembly = GetType(DailyTransactionForm).Assembly
        Dim main As Type = asm.GetType("MiteRio.MDL_LU44_Main")
        Dim fJoken As FieldInfo = main.GetField("m_Joken")
        Dim joken As Object = fJoken.GetValue(Nothing)
        joken.GetType().GetMethod("Initialize").Invoke(joken, Nothing)
        joken.GetType().GetField("SlipDateFrom").SetValue(joken, "20261201")
        joken.GetType().GetField("SlipDateTo").SetValue(joken, "20261231")
        joken.GetType().GetField("BusinessCode").SetValue(joken, "")
        ' SetValue stores the changed object back. If m_Joken is a structure, GetValue returned a
        ' boxed copy, and the edits would otherwise be lost.
        fJoken.SetValue(Nothing, joken)

        Using owner As New Form, prg As New FRM_COM09_001(owner, True, "データ取得中", "データ表示中")
            main.GetField("m_frmSyori").SetValue(Nothing, prg)
            ' GetData's arguments pass through this array, so a ByRef DataSet result is written
            ' back into args(0), which is read after the call.
            Dim args As Object() = {New DataSet, ""}
            Assert.Equal(0, CInt(asm.GetType("MiteRio.SummaryDataLoader").GetMethod("GetData").Invoke(Nothing, args)))
            ' Single fails unless table "4" holds exactly one 711 row.
            Dim rows As DataRow() = CType(args(0), DataSet).Tables("4").Select("DENKU_CD = '711'")
            Assert.Equal(5000D, CDec(rows.Single()("KIN")))
        End Using
    End Sub
End Class
