' Checks the unpaid-balance list for one payee in company ZT33. The constructor seeds a supplier,
' its opening balance and five purchase/payment rows. The single test opens the form, sets a
' January 2026 period and clicks search, then reads the payee row and the company-total row from
' the grid. Cleanup removes every row of company ZT33 from the seeded tables, the two LS33 work
' tables and the operation log. The class sits in the FK01 xUnit collection, so it never runs in
' parallel with other classes in that collection that set the same FK01 globals.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 079 未払残高一覧表（LS33）：集計（F1）で支払先ごとの前期繰越残高・仕入・支払・残高が出る。
''' 画面は Main と同じく New FRM_LS33_001 で作って表示する（表示が要る：xvfb-run）。
''' 仕入先・支払先残高・仕入支払データはテスト用の会社 ZT33 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS33Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT33"

    Public Sub New()
        MyBase.New("LS33", C_KAI, "ZT33", "ZTPC33", "未払残高一覧表", PI_LoadLogin:=False)
        ' Points the shared FK01 temp directory at the directory the base class prepared for this
        ' run.
        FK01.gstrMyTmpDirNm = m_dir

        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_RM,SIHSK_CD,SIYO_KBN,SIRSK_SYUBETU,OYA_FL,CNTER", "Z33A", "仕入A", "Z33A", 1, 0, 1, 0)
        Ins("M64_SIHSK_ZAN", "SIHSK_CD,ST_KAZN_YMD,ST_MIZN_KIN,CNTER", "Z33A", "20251130", 10000D, 0)
        ' 期間前：前残仕入（伝区 114）3,000＋税 300、支払 -2,000／期間内：仕入 8,000＋税 800、振込 -5,000、手数料 -100
        Dim cols As String = "DATA_NO,SIHSK_CD,SIRSK_CD,DEN_YMD,DEN_BNR_CD,DENKU_CD,KEIJO_FL,MIHA_ZEIOFF,MIHA_ZEI,MIHA_IKKATUZEI"
        Ins("R21_SIRSHA", cols, 990331, "Z33A", "Z33A", "20251215", "1", "114", 1, 3000D, 300D, 300D)
        Ins("R21_SIRSHA", cols, 990332, "Z33A", "Z33A", "20251220", "3", "310", 1, -2000D, 0D, 0D)
        Ins("R21_SIRSHA", cols, 990333, "Z33A", "Z33A", "20260105", "1", "110", 1, 8000D, 800D, 800D)
        Ins("R21_SIRSHA", cols, 990334, "Z33A", "Z33A", "20260110", "3", "310", 1, -5000D, 0D, 0D)
        Ins("R21_SIRSHA", cols, 990335, "Z33A", "Z33A", "20260110", "3", "311", 1, -100D, 0D, 0D)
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
        For Each tbl As String In New String() {"M42_SIRSK", "M64_SIHSK_ZAN", "R21_SIRSHA", "WLS33_MIHARAI_1", "WLS33_MIHARAI_2", "C16_OPERATION_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_ListsBalancePerPayee()
        Using f As New FRM_LS33_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = "20260101"
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Text = "20260131"
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            ' 支払先の行と会社計：前残 10,000＋3,300－2,000 = 11,300、仕入 8,800、支払 5,100、残高 15,000
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Assert.Equal(2, sh.RowCount)
            Assert.Equal("Z33A", sh.Cells(0, 0).Text)
            ' Columns 2 to 11 in order; the 5,100 payment is the 310 row's 5,000 plus the 311
            ' row's 100, and the 15,000 balance is 11,300 + 8,800 − 5,100.
            Assert.Equal({11300D, 8000D, 800D, 8800D, 5100D, 0D, 0D, 0D, 5100D, 15000D},
                         Enumerable.Range(2, 10).Select(Function(c) CDec(sh.Cells(0, c).Value)).ToArray())
            Assert.Equal(15000D, CDec(sh.Cells(1, 11).Value))
        End Using
    End Sub
End Class
