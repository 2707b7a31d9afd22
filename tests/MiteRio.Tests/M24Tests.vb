' Tests the bank account form and its two child windows. The account list is filtered by bank
' code, a changed account and a new one are written with F5, and a payer code without bank details
' is refused. The fee dialog writes the ceiling row's fees. The output window writes accounts in a
' code range to text and to Excel. The constructor seeds accounts Z41 (bank 9991) and Z42 (bank
' 9992). Cleanup removes their fees, accounts Z41 to Z43 and ZT log rows. The helpers open forms
' and wait on them, type into cells, and read codes from the grid and rows from the tables.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 098 口座登録（M24）：表示（F1）が銀行コードで絞った口座（M24_KOZA）を一覧に出すこと、口座名を変えた行と最終行に入れた
''' 新しい口座を登録（F5）で M24_KOZA に書くこと、振込依頼人コードだけ入れて銀行の項目の無い行は拒むこと、
''' 振込料入力（F11 の FRM_M24_002）で入れた上限行の振込料を登録（F5）で M25_FURI_TESURYO に書くこと。出力（F10 の FRM_M24_003）の
''' テキスト出力が、項目選択（MasterOutputForm）で選んだ全項目を、口座コードの範囲の口座ごとにタブ区切りで書くこと、エクセル出力が同じ口座を見出しの下に 1 行ずつ書くこと。
''' 画面は Main と同じく New FRM_M24_001 で、振込料入力は F11 と同じく New FRM_M24_002（口座コード・口座名）で、出力設定は F10 と同じく New FRM_M24_003 で作って表示し、
''' セルはエディタを開いて入力する（表示が要る：xvfb-run）。会社 0001 に口座 Z41（銀行 9991）・Z42（銀行 9992）を作り、
''' Z43 と振込料とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class M24Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M24", C_KAI)
        For Each k As String() In {New String() {"Z41", "9991"}, New String() {"Z42", "9992"}}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO M24_KOZA (KAISYA_CD, KOZA_CD, KOZA_NM, KOZA_SYU, BANK_CD, BANK_KM, SITEN_CD, SITEN_KM, KOZA_NO, KANAMEIGI, SIYO_KBN, CNTER, INPMAN, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @cd, @nm, 1, @bank, 'ZBANK', '001', 'ZSITEN', '1234567', 'ZKOZA', 1, 0, '9999', GETDATE(), GETDATE())", 0,
                New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", k(0)), New SqlParameter("@nm", "口座" & k(0)), New SqlParameter("@bank", k(1)))))
        Next
    End Sub

    Protected Overrides Sub Cleanup()
        ' Z4_ matches Z4 followed by exactly one character, which covers every account these tests
        ' use.
        FK01.gcnnMain.RunSql("DELETE FROM M25_FURI_TESURYO WHERE KAISYA_CD = @kai AND KOZA_CD LIKE 'Z4_'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M24_KOZA WHERE KAISYA_CD = @kai AND KOZA_CD IN ('Z41', 'Z42', 'Z43')", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' A worker property the form lacks gives Nothing through ?. and TryCast, and Nothing
        ' counts as idle. That lets the same wait serve forms with only one of the two workers.
        Dim worker = Function(PI_Name As String) TryCast(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)?.GetValue(PI_Form), ComponentModel.BackgroundWorker)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse {"bgWorkerKousin", "bgWorkerHyoji"}.Any(Function(n) worker(n) IsNot Nothing AndAlso worker(n).IsBusy)) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>セルのエディタを開いて PI_Value を入れ、セルへ反映する</summary>
    Private Shared Sub Edit(ByVal f As Form, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object)
        Invoke(f, "ShowEditor", PI_Row, PI_Col)
        Dim ed As Control = CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control)
        ' A numeric editor gets the value as a Decimal, for example 220 becomes 220D, and any
        ' other editor gets it as text before the cell is updated.
        If TypeOf ed Is Ctl_GcColorNum Then
            DirectCast(ed, Ctl_GcColorNum).Value = CDec(PI_Value)
        Else
            ed.Text = CStr(PI_Value)
        End If
        Invoke(f, "CellUpdateFromEditor")
    End Sub

    Private Shared Function Open() As FRM_M24_001
        Dim f As New FRM_M24_001()
        ' The first display happens while the form is shown, so the wait runs inside WithMessages
        ' and any message at load fails.
        Assert.Empty(WithMessages(f, Sub() f.Show(), Sub(t) WaitIdle(f)))
        Return f
    End Function

    Private Shared Function Codes(ByVal sh As SheetView) As String()
        Return Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, FRM_M24_001.enmCol.Cd).Text).Where(Function(c) c.StartsWith("Z4")).ToArray
    End Function

    Private Shared Function Rows(ByVal PI_Sql As String) As String()
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "T", New SqlParameter("@kai", C_KAI))
        ' Joins each row's values with colons. Decimals are formatted without fraction digits and
        ' other values are trimmed, so a fee row reads 9999999:220:330:440:550.
        Return ds.Tables("T").Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0"), CStr(v).Trim)))).ToArray
    End Function

    <Fact>
    Public Sub Search_ListsTheAccountsOfTheBank()
        Using f As FRM_M24_001 = Open()
            ' Bank 9991 belongs only to Z41, so Z42 must be filtered out.
            Ctl(Of Control)(f, "txtSearch_BankCd").Text = "9991"
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) WaitIdle(f)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Assert.Equal({"Z41"}, Codes(sh))
            Assert.Equal("口座Z41", sh.Cells(0, FRM_M24_001.enmCol.Nm).Text)
        End Using
    End Sub

    <Fact>
    Public Sub F5_WritesAChangedAndANewAccount()
        Using f As FRM_M24_001 = Open()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            ' The row is found by locating Z41 in the code column, so the test does not depend on
            ' where the base data puts it.
            Edit(f, Array.IndexOf(Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, FRM_M24_001.enmCol.Cd).Text).ToArray, "Z41"), FRM_M24_001.enmCol.Nm, "変更口座")
            ' The last row is the blank input row, which becomes account Z43.
            Dim last As Integer = sh.RowCount - 1
            Edit(f, last, FRM_M24_001.enmCol.Cd, "Z43")
            Edit(f, last, FRM_M24_001.enmCol.Nm, "新口座")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f)))
        End Using
        ' Z43 is saved with an empty bank code, Z41 with the new name, and Z42 unchanged.
        Assert.Equal({"Z41:変更口座:9991", "Z42:口座Z42:9992", "Z43:新口座:"},
                     Rows("SELECT KOZA_CD, KOZA_NM, BANK_CD FROM M24_KOZA WHERE KAISYA_CD = @kai AND KOZA_CD LIKE 'Z4_' ORDER BY KOZA_CD"))
    End Sub

    <Fact>
    Public Sub F5_PayerCodeWithoutBankDetails_IsRefused()
        Using f As FRM_M24_001 = Open()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Dim last As Integer = sh.RowCount - 1
            Edit(f, last, FRM_M24_001.enmCol.Cd, "Z43")
            Edit(f, last, FRM_M24_001.enmCol.Nm, "新口座")
            ' Only the payer code is filled on the new account, with no bank fields.
            Edit(f, last, FRM_M24_001.enmCol.FbIraiCd, "0123456789")
            Assert.Contains("振込依頼人ｺｰﾄﾞを入力している場合", String.Join("|", WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f))))
        End Using
        ' The refused save must not create Z43.
        Assert.Empty(Rows("SELECT KOZA_CD FROM M24_KOZA WHERE KAISYA_CD = @kai AND KOZA_CD = 'Z43'"))
    End Sub

    <Fact>
    Public Sub FeeDialog_F5WritesTheFeesOfTheCeilingRow()
        Using f As New FRM_M24_002("Z41", "口座Z41")
            Assert.Empty(WithMessages(f, Sub() f.Show(), Sub(t) WaitIdle(f)))
            For Each c As Integer In {2, 3, 4, 5}
                ' Row 0, columns 2 to 5 get c × 110, which is 220, 330, 440 and 550.
                Edit(f, 0, c, c * 110)
            Next
            ' Yes answers the save confirmation, and the collected texts must include the note
            ' about fees on payment slips already made.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f), DialogResult.Yes)
            Assert.Contains("既に作成済みの支払伝票の振込手数料は再計算されません。", String.Join("|", msgs))
        End Using
        ' The ceiling row is stored with TO_KIN 9999999 and the four fees in column order.
        Assert.Equal({"9999999:220:330:440:550"},
                     Rows("SELECT TO_KIN, TESURYO_1, TESURYO_2, TESURYO_3, TESURYO_4 FROM M25_FURI_TESURYO WHERE KAISYA_CD = @kai AND KOZA_CD = 'Z41'"))
    End Sub

    ''' <summary>出力設定（FRM_M24_003）に口座コード Z41～Z42 を入れて PI_Button を押し、項目選択で全項目・出力先 PI_File を選んで出力する。出たメッセージの文言を返す</summary>
    Private Shared Function Output(ByVal PI_Button As String, ByVal PI_File As String) As List(Of String)
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(M24Tests).Assembly.Location)   'テンプレート FkHb_ListFmtMst.xlsm のある bin/
        Dim msgs As New List(Of String)
        Using main As FRM_M24_001 = Open()
            Using f As New FRM_M24_003()
                f.Show()
                Application.DoEvents()
                Ctl(Of Control)(f, "txtCd1").Text = "Z41"
                Ctl(Of Control)(f, "txtCd2").Text = "Z42"
                ' Every 200 ms the timer scans visible forms other than the two under test and
                ' FRM_COM09_001. It drives a MasterOutputForm once, marked through Tag: select all
                ' items, set the file, press output. Any other form is taken as a message box: its
                ' private msgbox_text, or else its title, is recorded and the form is closed. The
                ' actions are queued with BeginInvoke so they run outside the Tick handler.
                Using t As New Timer With {.Interval = 200}
                    AddHandler t.Tick,
                        Sub()
                            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                If frm Is f OrElse frm Is main OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                                Dim box As Form = frm
                                If TypeOf frm Is MasterOutputForm Then
                                    If box.Tag IsNot Nothing Then Continue For
                                    box.Tag = "done"
                                    box.BeginInvoke(New Action(
                                        Sub()
                                            Ctl(Of Button)(box, "btnAllSelect").PerformClick()
                                            Ctl(Of Control)(box, "txtFileNm").Text = PI_File
                                            Ctl(Of Button)(box, "btnOutput").PerformClick()
                                        End Sub))
                                Else
                                    Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                    msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                                    box.BeginInvoke(New Action(AddressOf box.Close))
                                End If
                            Next
                        End Sub
                    t.Start()
                    ' The timer is started first so it can act on the windows that open during
                    ' this click.
                    Ctl(Of Button)(f, PI_Button).PerformClick()
                End Using
            End Using
        End Using
        Return msgs
    End Function

    <Fact>
    Public Sub TextOutput_WritesTheAccountsInTheRange()
        Dim file As String = Path.Combine(m_dir, "口座.txt")
        ' Text output must produce exactly one message, the completion notice.
        Assert.Equal({"出力しました"}, Output("btnText", file).ToArray)
        ' The file is read as Shift_JIS and only lines holding a Z4 code are kept.
        Dim lines As String() = IO.File.ReadAllLines(file, Encoding.GetEncoding("shift_jis")).Where(Function(l) l.Contains("Z4")).ToArray
        Assert.Equal(2, lines.Length)
        ' The first three tab-separated fields are code, name and bank code, in range order.
        Assert.Equal({"Z41", "口座Z41", "9991"}, lines(0).Split(ChrW(9)).Take(3).ToArray)
        Assert.Equal({"Z42", "口座Z42", "9992"}, lines(1).Split(ChrW(9)).Take(3).ToArray)
    End Sub

    <Fact>
    Public Sub ExcelOutput_WritesTheAccountsInTheRange()
        Dim file As String = Path.Combine(m_dir, "口座.xlsx")
        '書いたブックは COM08_OpenFile（xdg-open）に渡り、メッセージは出ない
        Dim msgs As List(Of String) = Output("btnExcel", file)
        Assert.Empty(msgs)
        Using pkg As New OfficeOpenXml.ExcelPackage(New FileInfo(file))
            Dim ws As OfficeOpenXml.ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' Rows from 2 to the sheet's last used row, each as its first three cells joined with
            ' colons; row 1 holds the headings.
            Dim rows As String() = Enumerable.Range(2, ws.Dimension.End.Row - 1).Select(Function(r) String.Join(":", Enumerable.Range(1, 3).Select(Function(c) ws.Cells(r, c).Text))).ToArray
            Assert.Equal({"Z41:口座Z41:9991", "Z42:口座Z42:9992"}, rows.Where(Function(r) r.StartsWith("Z4")).ToArray)
            ' The one heading cell titled 口座種別 must have 普通 below it in the first data row; Single
            ' throws if the heading is missing or repeated.
            Assert.Equal("普通", Enumerable.Range(1, ws.Dimension.End.Column).Where(Function(c) ws.Cells(1, c).Text = "口座種別").Select(Function(c) ws.Cells(2, c).Text).Single)
        End Using
    End Sub
End Class
