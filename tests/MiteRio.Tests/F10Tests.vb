Option Explicit On

Imports System.Reflection
Imports System.Runtime.Serialization
Imports Xunit

''' <summary>
''' 121 月次処理（F10）：指定年月の対象期間。db/ の販売年度（決算日 yyyyMM99 = 末日締め）では暦の月の初日から末日まで。
''' 当期の決算年月日は FK01_Initialize と同じく FK01_CalcKessanYmd で求め、画面の GetKikan を呼ぶ（画面は作らない）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。
''' </summary>
<Collection("FK01")>
Public Class F10Tests
    Inherits ProgramTestBase

    Private ReadOnly m_setl As String = FK01.gstrSetlYmd

    Public Sub New()
        MyBase.New("F10", PI_PgNm:="月次処理")
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gstrSetlYmd = m_setl
    End Sub

    <Fact>
    Public Sub Kikan_MonthEndClosing_RunsThroughTheCalendarMonth()
        Dim setl As String = ""
        Assert.Equal(0, FK01.FK01_CalcKessanYmd("20261115", setl))
        FK01.gstrSetlYmd = setl

        Dim f As Object = FormatterServices.GetUninitializedObject(GetType(FRM_F10_001))
        Dim args As Object() = {"202611", ""}
        Assert.Equal(0, CInt(GetType(FRM_F10_001).GetMethod("GetKikan", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)))
        Dim main As Type = GetType(FRM_F10_001).Assembly.GetType("MiteRio.MDL_Main")
        Assert.Equal("20261101", CStr(main.GetField("g_strKikanFrom").GetValue(Nothing)))
        Assert.Equal("20261130", CStr(main.GetField("g_strKikanTo").GetValue(Nothing)))
    End Sub
End Class
