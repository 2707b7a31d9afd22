' Tests the LS30 accounts-payable balance list for company ZT30. The constructor seeds one payee
' with an opening balance, two slip types with opposite KAIK_FUGO signs, and four R21_SIRSHA rows:
' two before the searched January period and two inside it. One test checks the ten figures in the
' payee's row; the other checks that a reversed period is refused.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 125 買掛残高一覧表（LS30）：集計（F1）で支払先ごとの繰越残高・仕入・支払・残高が出る。期間の逆転は拒む。
''' 画面は Main と同じく New FRM_LS30_001 で作って表示する（表示が要る：xvfb-run）。
''' 仕入先・支払先残高・伝区・仕入支払データはテスト用の会社 ZT30 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS30Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Every row written here carries company ZT30, so Cleanup deletes by company code alone.
    ''' </summary>
    Private Const C_KAI As String = "ZT30"

    Public Sub New()
        MyBase.New("LS30", C_KAI, "ZT30", "ZTPC30", "買掛残高一覧表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_RM,SIHSK_CD,SIYO_KBN,SIRSK_SYUBETU,OYA_FL,CNTER", "Z30A", "仕入A", "Z30A", 1, 0, 1, 0)
        ' The opening balance is dated 20251130, before every seeded R21_SIRSHA row.
        Ins("M64_SIHSK_ZAN", "SIHSK_CD,ST_KAZN_YMD,ST_KAZN_KIN,CNTER", "Z30A", "20251130", 10000D, 0)
        Ins("C06_DENKU", "DENKU_CD,GENKAKE_FL,KAIK_FUGO,SIYO_KBN", "110", 0, 1, 1)
        Ins("C06_DENKU", "DENKU_CD,GENKAKE_FL,KAIK_FUGO,SIYO_KBN", "310", 0, -1, 1)
        ' 期間前：仕入 3,000＋税 300、振込 -2,000／期間内：仕入 8,000＋税 800、振込 -5,000
        Dim cols As String = "DATA_NO,SIHSK_CD,SIRSK_CD,DEN_YMD,DEN_BNR_CD,DENKU_CD,KEIJO_FL,KAIK_ZEIOFF,KAIK_ZEI,KAIK_IKKATUZEI"
        ' The December rows fall before the 20260101 start and feed the carried balance: 10,000 +
        ' 3,000 + 300 − 2,000 = 11,300. So only one of KAIK_ZEI and KAIK_IKKATUZEI, each 300, is
        ' counted.
        Ins("R21_SIRSHA", cols, 990301, "Z30A", "Z30A", "20251215", "1", "110", 1, 3000D, 300D, 300D)
        Ins("R21_SIRSHA", cols, 990302, "Z30A", "Z30A", "20251220", "3", "310", 1, -2000D, 0D, 0D)
        Ins("R21_SIRSHA", cols, 990303, "Z30A", "Z30A", "20260105", "1", "110", 1, 8000D, 800D, 800D)
        Ins("R21_SIRSHA", cols, 990304, "Z30A", "Z30A", "20260110", "3", "310", 1, -5000D, 0D, 0D)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Also clears the two WLS30 work tables, so no rows for ZT30 remain in them after the
        ' search.
        For Each tbl As String In New String() {"M42_SIRSK", "M64_SIHSK_ZAN", "C06_DENKU", "R21_SIRSHA", "WLS30_KAIKAKE_1", "WLS30_KAIKAKE_2", "C16_OPERATION_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_ListsBalancePerPayee()
        Using f As New FRM_LS30_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = "20260101"
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Text = "20260131"
            ' Any message raised by the search fails the test.
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents()))

            ' 繰越 10,000＋3,300－2,000 = 11,300、仕入 8,000＋800、支払（現金預金）5,000、残高 15,100
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Assert.Equal("Z30A", sh.Cells(0, 0).Text)
            ' Reads grid columns 3 to 12 of the payee's row and compares them in a single check.
            Assert.Equal({11300D, 8000D, 800D, 8800D, 5000D, 0D, 0D, 0D, 5000D, 15100D},
                         Enumerable.Range(3, 10).Select(Function(c) CDec(sh.Cells(0, c).Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Search_ReversedPeriod_IsRefused()
        Using f As New FRM_LS30_001()
            f.Show()
            Application.DoEvents()
            ' The start is after the end; besides the message, the grid must stay hidden.
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = "20260201"
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Text = "20260131"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents())
            Assert.Contains("期間の範囲指定が不正です", msgs)
            Assert.False(Ctl(Of FpSpread)(f, "spdMain").Visible)
        End Using
    End Sub
End Class
