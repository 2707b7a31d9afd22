' Tests for the individual payment clearing form FRM_D36_001 against rows seeded for company ZT84.
' The constructor inserts one supplier, one credit-purchase slip worth 10,000 and one payment slip
' worth 6,000. Each test builds the form, puts startup arguments into the shared FK01.gstrAddParam
' and shows it, then checks the grid or the written clearing row. Cleanup deletes every ZT84 row
' from the seeded and form-written tables and puts the saved arguments back. The FK01 collection
' keeps these tests from running in parallel with others that change the same FK01 globals.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 084 個別支払消込（D36）：支払入力（D81）から「支払修正時同時消込」と支払伝票の DATA_NO を渡されて開くと、その支払先の掛仕入伝票を出し、
''' 自動消込すると支払額 6,000 までを仕入明細に割り当て、更新（F5）すると仕入明細ごとの消込（D36_SIR_KESI）を書く。起動引数が違えば開かない。
''' 画面は支払入力の起動と同じく FK01.gstrAddParam を入れて New FRM_D36_001 で作って表示する（表示が要る：xvfb-run）。
''' 行はテスト用の会社 ZT84 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class D36Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT84"
    ''' <summary>
    ''' Initialized only after MyBase.New returns, so it holds the arguments from before any test
    ''' here replaced them; Open and the refusal test overwrite FK01.gstrAddParam, and Cleanup
    ''' restores this array.
    ''' </summary>
    Private ReadOnly m_savedParam As String() = FK01.gstrAddParam

    Public Sub New()
        MyBase.New("D36", C_KAI, "ZT84", "ZTPC84", "個別支払消込", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        ' Category 110 has GENKAKE_FL 1 and is used by the purchase detail; 310 has GENKAKE_FL 0
        ' and is used by the payment detail.
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL,GENKAKE_FL", "110", "1", "掛仕入", "掛仕入", 1, 0, 1)
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL,GENKAKE_FL", "310", "3", "振込", "振込", 1, 0, 0)
        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,SIRSK_RM,SIHSK_CD,SIYO_KBN,CNTER", "Z84S", "仕入先S", "仕入S", "Z84S", 1, 0)
        Ins("D31_SIR_HD", "DATA_NO,DEN_NO,SIRSK_CD,SIHSK_CD,DEN_YMD,SIME_YMD,KEIJO_FL,GENKAKE_FL,TAX_PROC_FL,CNTER", 990001, 990001, "Z84S", "Z84S", "20261201", "20261231", 1, 1, 0, 0)
        ' Quantity 10 × unit price 1,000 gives 10,000, the purchase amount the grid shows in
        ' column 2.
        Ins("D32_SIR_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,HIN_NM1,SUR,TANKA,KIN,ZEIOFF,ZEI,KAZEI_CD,ZEIRIT,CNTER",
            990001, 1, 1, "110", "Z84H", "品Z84H", 10D, 1000D, 10000D, 10000D, 1000D, "Q2", 10D, 0)
        ' Payment 990101 totals 6,000 and is the DATA_NO Open passes as the fourth argument.
        ' Against the 10,000 purchase, auto-clearing can assign only 6,000.
        Ins("D81_SHA_HD", "DATA_NO,DEN_NO,SIHSK_CD,SIRSK_CD,DEN_YMD,TOTAL_KIN,TUKA_CD,RATE,CNTER", 990101, 990101, "Z84S", "Z84S", "20261220", 6000D, "JPY", 1D, 0)
        Ins("D82_SHA_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KIN,ZEIOFF,CNTER", 990101, 1, 1, "310", 6000D, 6000D, 0)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                     String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        '基底のコンストラクタから呼ばれる 1 回目はまだ保存前
        If m_savedParam IsNot Nothing Then FK01.gstrAddParam = m_savedParam
        ' Covers the seeded tables plus the tables the form writes while clearing and updating,
        ' such as D36_SIR_KESI, the payment logs and the operation and active-program rows.
        For Each tbl As String In New String() {"C06_DENKU", "M42_SIRSK", "D31_SIR_HD", "D32_SIR_BD", "D81_SHA_HD", "D82_SHA_BD", "D36_SIR_KESI",
                                                "DR81_SHA_HD_LOG", "DR82_SHA_BD_LOG", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>支払入力から支払伝票 990101 の修正時同時消込として開き、仕入伝票の一覧を返す</summary>
    Private Shared Function Open(ByVal PI_Form As Form) As SheetView
        ' Four arguments: program name, "0", the mode text and the payment DATA_NO as a string.
        FK01.gstrAddParam = New String() {"FkHb_D36.exe", "0", "支払修正時同時消込", "990101"}
        ' Any message text shown while the form opens fails the test.
        Assert.Empty(WithMessages(PI_Form, Sub() PI_Form.Show(), Sub(texts) Application.DoEvents()))
        Return Ctl(Of FpSpread)(PI_Form, "spd1").ActiveSheet
    End Function

    <Fact>
    Public Sub Start_FromPayment_ListsThePayeesCreditPurchases()
        Using f As New FRM_D36_001()
            Dim sh As SheetView = Open(f)
            ' 列：消込状態・明細呼出・仕入額・今回消込額・消込済計・締日・仕入日・伝票No
            Assert.Equal(1, sh.RowCount)
            ' Checks columns 0, 2, 3, 6 and 7 only. Before auto-clearing, the state is なし and the
            ' current clearing amount is 0.
            Assert.Equal({"なし", "10,000", "0", "2026/12/01", "990001"},
                         {sh.Cells(0, 0).Text, sh.Cells(0, 2).Text, sh.Cells(0, 3).Text, sh.Cells(0, 6).Text, sh.Cells(0, 7).Text})
        End Using
    End Sub

    <Fact>
    Public Sub AutoClearAndF5_WritesTheClearingUpToThePayment()
        Using f As New FRM_D36_001()
            Dim sh As SheetView = Open(f)
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnJidouKesikomi").PerformClick(), Sub(texts) Application.DoEvents()))
            ' 6,000 of 10,000 is cleared, so the state becomes 一部 and the current clearing amount
            ' shows 6,000.
            Assert.Equal({"一部", "6,000"}, {sh.Cells(0, 0).Text, sh.Cells(0, 3).Text})
            ' The confirmation shown by F5 is answered Yes.
            WithMessages(f, Sub() Invoke(f, "SubF5Syori"),
                Sub(texts)
                    ' Reads the BackgroundWorker through a non-public instance property because
                    ' the update runs on it, not inside SubF5Syori.
                    Dim bw = CType(f.GetType().GetProperty("bgwKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 10
                End Sub, DialogResult.Yes)
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT DATA_NO, MEI_SEQ, SHA_DATA_NO, KESI_KIN FROM D36_SIR_KESI WHERE KAISYA_CD = @kai", ds, "K", New SqlParameter("@kai", C_KAI))
        Assert.Equal(1, ds.Tables("K").Rows.Count)
        Dim r As DataRow = ds.Tables("K").Rows(0)
        ' One clearing row ties purchase 990001, detail 1, to payment 990101.
        Assert.Equal({990001, 1, 990101}, {CInt(r("DATA_NO")), CInt(r("MEI_SEQ")), CInt(r("SHA_DATA_NO"))})
        Assert.Equal(6000D, CDec(r("KESI_KIN")))
    End Sub

    <Fact>
    Public Sub Start_WithoutPaymentArguments_IsRefused()
        Using f As New FRM_D36_001()
            ' Only the program name is given, without mode or payment number.
            FK01.gstrAddParam = New String() {"FkHb_D36.exe"}
            Dim msgs As List(Of String) = WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents())
            Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.StartsWith("起動引数が不正です。"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            ' Column 7 holds the slip number, so the seeded purchase must not appear anywhere in
            ' the grid.
            Assert.DoesNotContain("990001", Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 7).Text))
        End Using
    End Sub
End Class
