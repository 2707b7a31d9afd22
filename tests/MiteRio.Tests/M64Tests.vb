' Seeds two suppliers and their opening balances for company 0001, then drives the payee-balance
' screen FRM_M64_001 and the list-output form FRM_M64_002. The constructor inserts rows through
' Ins, and Cleanup deletes the ZQ64 rows and the ZT operator rows. Display tests set the code
' range, click display and wait in WaitIdle until the form is enabled and both workers are idle.
' The text-output test instead calls the form's private CreateKoumokuList and MakeTxt through
' reflection and compares the written file line by line.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 145 支払先残高登録（M64）：支払先の範囲で表示（F1）すると、支払先である仕入先の開始残高だけが出る。範囲の逆転は拒む。
''' 画面は Main と同じく New FRM_M64_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001・担当者 9999（全権限）で、仕入先はコード ZQ64 で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M64Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M64", C_KAI)
        ' ZQ64A は自身が支払先、ZQ64B は ZQ64A に支払う仕入先
        For Each t As Object() In New Object()() {New Object() {"ZQ64A", 5000D}, New Object() {"ZQ64B", 700D}}
            ' SIHSK_CD is "ZQ64A" for both suppliers, so ZQ64B is not a payee itself and its 700
            ' balance must not be listed. SIRSK_RM is set to the code, which the text-output test
            ' later expects in its second column.
            Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,SIRSK_RM,SIHSK_CD,SIYO_KBN,OYA_FL,CNTER,TRK_YMD,MNT_YMD", t(0), "仕入先" & CStr(t(0)), t(0), "ZQ64A", 1, 1, 0, Date.Now, Date.Now)
            Ins("M64_SIHSK_ZAN", "SIHSK_CD,ST_KAZN_YMD,ST_KAZN_KIN,CNTER,TRK_YMD,MNT_YMD", t(0), "20261130", t(1), 0, Date.Now, Date.Now)
        Next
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
        ' Prefix deletes also sweep up rows left by an earlier run that stopped before cleanup.
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZQ64%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M64_SIHSK_ZAN WHERE KAISYA_CD = @kai AND SIHSK_CD LIKE 'ZQ64%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' Looks up a non-public BackgroundWorker property by name; a missing name leaves
        ' GetProperty returning Nothing and the call throws.
        Dim busy = Function(PI_Name As String) CType(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Pumps messages every 20 ms until the form is enabled and neither worker is busy, giving
        ' up silently after 30 seconds.
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse busy("bgWorkerKousin") OrElse busy("bgWorkerHyoji")) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    <Fact>
    Public Sub Hyoji_ListsThePayeesBalances()
        Using f As New FRM_M64_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSihskCdFrom").Text = "ZQ64A"
            Ctl(Of Control)(f, "txtSihskCdTo").Text = "ZQ64B"
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnHyoji").PerformClick(), Sub(texts) WaitIdle(f)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            ' Blank-code rows are filtered out so trailing empty sheet rows do not add entries.
            Dim rows = Enumerable.Range(0, sh.RowCount).Where(Function(r) sh.Cells(r, FRM_M64_001.enmCol.Cd).Text.Trim <> "").ToArray
            ' Only "ZQ64A:5000" is expected; ZQ64B, though inside the range, is a supplier and not
            ' a payee.
            Assert.Equal({"ZQ64A:5000"}, rows.Select(Function(r) sh.Cells(r, FRM_M64_001.enmCol.Cd).Text.Trim & ":" & CDec(sh.Cells(r, FRM_M64_001.enmCol.StKaznKin).Value).ToString("0")).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Hyoji_ReversedRange_IsRefused()
        Using f As New FRM_M64_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSihskCdFrom").Text = "ZQ64B"
            ' From "ZQ64B" is greater than To "ZQ64A", so the range is reversed.
            Ctl(Of Control)(f, "txtSihskCdTo").Text = "ZQ64A"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnHyoji").PerformClick(), Sub(texts) WaitIdle(f))
            Assert.Contains("支払先の範囲指定が不正です", msgs)
        End Using
    End Sub

    ''' <summary>テキスト出力（列見出しあり・区切りはカンマ・囲みは "）では、見出しの行もデータの行と同じく各項目が " で囲まれる</summary>
    <Fact>
    Public Sub TextOutput_Comma_TitlesAreEnclosedLikeTheData()
        ' GetField without binding flags finds only public fields, and SetValue with Nothing needs
        ' a Shared field. It is assigned before FRM_M64_002 is created.
        GetType(FRM_M64_002).Assembly.GetType("MiteRio.MDL_M64_Main").GetField("m_clsSirsk").SetValue(Nothing, New CLS_M42_Sirsk(FK01.gcnnMain))
        Using f As New FRM_M64_002()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSirskCdFrom").Text = "ZQ64A"
            Ctl(Of Control)(f, "txtSirskCdTo").Text = "ZQ64B"
            ' Ctl returns a plain Control, which has no Checked member, so the property is set by
            ' late binding.
            CallByName(Ctl(Of Control)(f, "radShift_JIS"), "Checked", CallType.Let, True)
            Dim cols As New List(Of MstDef.gtypMstListKoumoku)
            ' The method fills the passed list in place; cols holds the output items once it
            ' returns.
            Invoke(f, "CreateKoumokuList", cols)
            Dim fn As String = IO.Path.Combine(m_dir, "out.txt")
            ' Arguments are the first two items (code and short name), the file, True for writing
            ' titles, comma as separator, double quote as enclosure, and an empty last string.
            Dim args As Object() = {cols.GetRange(0, 2), fn, True, ",", """", ""}
            Assert.Equal(0, CInt(f.GetType().GetMethod("MakeTxt", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)))
            ' One data row is expected, and both its fields read ZQ64A because SIRSK_RM was seeded
            ' with the code.
            Assert.Equal({"""支払先コード"",""支払先略名""", """ZQ64A"",""ZQ64A"""}, IO.File.ReadAllLines(fn, Text.Encoding.GetEncoding("shift_jis")))
        End Using
    End Sub
End Class
