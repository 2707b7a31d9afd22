' Covers the customer entry screen and two of its dialogs against the database. Entry tests set
' control text directly, call the private txtCd_Validated handler to start or load a customer by
' code, then call SubF5Syori and wait through WaitIdle for bgWorkerKousin. Stored values are read
' back from M32_TOKSK. Other tests open the output dialog, reject an out-of-order closing-day
' setup, and load a billing customer's account into list columns. Cleanup removes Z139-prefixed
' customers, customer log, balance and account rows, plus ZT-prefixed log rows.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 139 得意先登録（M32）：個別表示で新しい得意先を入れて登録（F5）すると得意先マスタに1行書くこと。
''' 画面は Main と同じく New CustomerEntryForm で作って表示し（初期表示は個別）、コードを入れて名称・略名・営業担当・締日1の回収方法を入れ、
''' F5 の処理を呼ぶ（表示が要る：xvfb-run）。SQL Server の代替と db/ の基本データ（担当者 9999、回収方法 0001、通貨 JPY）が前提。
''' 会社 0001・担当者 9999（全権限）で、得意先はコード Z139 で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M32Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M32", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' The log and balance tables are keyed by customer or billing code, and a new customer is
        ' its own billing customer, so the same prefix reaches every row a save can add. The
        ' account row comes from the list test.
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'Z139%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM MR32_TOKSK_LOG WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'Z139%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'Z139%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M24_KOZA WHERE KAISYA_CD = @kai AND KOZA_CD LIKE 'Z139%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>登録の非同期処理（bgWorkerKousin）が終わって画面が使えるようになるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' Unlike the staff screen, only one worker is watched here. If the property is renamed,
        ' GetProperty returns Nothing and the call throws.
        Dim bw = CType(PI_Form.GetType().GetProperty("bgWorkerKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (bw.IsBusy OrElse Not PI_Form.Enabled) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    <Fact>
    Public Sub F5_Kobetu_AddsANewCustomer()
        Using f As New CustomerEntryForm()
            f.Show()
            Application.DoEvents()
            'コードを入れてフォーカスが外れたとき（Validated）と同じ処理：登録の無いコードなので新規になる
            Ctl(Of Control)(f, "txtCd").Text = "Z139T"
            ' Setting Text does not move focus, so the Validated handler is called directly. Z139T
            ' is unregistered, so the mode label shows 新規.
            Invoke(f, "txtCd_Validated", Nothing, EventArgs.Empty)
            Assert.Equal("新規", Ctl(Of Label)(f, "lblMode").Text)
            Ctl(Of Control)(f, "txtNm1").Text = "テスト得意先"
            Ctl(Of Control)(f, "txtRm").Text = "テスト"
            ' Sales staff 9999 and collection method 0001 must already exist in the base data.
            Ctl(Of Control)(f, "txtEigTntCd").Text = "9999"
            Ctl(Of Control)(f, "txtKaisyuCd1").Text = "0001"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f))
            Assert.Empty(msgs)
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT TOKSK_NM1, TOKSK_RM, EIG_TNT_CD, SEQSK_CD, OYA_FL, SIME_YMD1, KAISYU_CD1, TUKA_CD, CNTER FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'Z139T'",
                                     ds, "M32", New SqlParameter("@kai", C_KAI))
        Assert.Equal(1, ds.Tables("M32").Rows.Count)
        Dim r As DataRow = ds.Tables("M32").Rows(0)
        Assert.Equal("テスト得意先", r("TOKSK_NM1").ToString.Trim)
        Assert.Equal("テスト", r("TOKSK_RM").ToString.Trim)
        Assert.Equal("9999", r("EIG_TNT_CD").ToString.Trim)
        '請求先として使用（既定）：請求先は自分、締日1 は月末（99）
        Assert.Equal("Z139T", r("SEQSK_CD").ToString.Trim)
        Assert.Equal(99, CInt(r("SIME_YMD1")))
        Assert.Equal("0001", r("KAISYU_CD1").ToString.Trim)
        Assert.Equal("JPY", r("TUKA_CD").ToString.Trim)
        Assert.Equal(0, CInt(r("CNTER")))
    End Sub

    ''' <summary>
    ''' 出力（FRM_M32_002）を開くと Excel のクラス（stubs/Excel の Excel.Application）が見つかり、メッセージなしで
    ''' Excel のタブと Excel 出力ボタンが使える
    ''' </summary>
    <Fact>
    Public Sub OutputDialog_FindsExcel()
        Using f As New FRM_M32_002()
            Dim msgs As List(Of String) = WithMessages(f, Sub() f.Show(),
                Sub(texts)
                    ' There is no worker to wait on, so messages are pumped 20 times with 20 ms
                    ' sleeps, about 400 ms in all.
                    For i As Integer = 1 To 20
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Next
                End Sub)
            Assert.Empty(msgs)
            Assert.True(Ctl(Of Button)(f, "btnExcel").Enabled)
            Assert.Equal(2, Ctl(Of TabControl)(f, "TabControl1").TabPages.Count)
        End Using
    End Sub

    ''' <summary>
    ''' URL とメールを入れて登録した得意先を呼び出すと、URL のボタンはその URL を、メールのボタンは mailto: を付けたアドレスを xdg-open に渡す
    ''' </summary>
    <Fact>
    Public Sub UrlAndMailButtons_OpenTheStoredUrlAndAddress()
        Using f As New CustomerEntryForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtCd").Text = "Z139U"
            Invoke(f, "txtCd_Validated", Nothing, EventArgs.Empty)
            Ctl(Of Control)(f, "txtNm1").Text = "テスト得意先"
            Ctl(Of Control)(f, "txtRm").Text = "テスト"
            Ctl(Of Control)(f, "txtEigTntCd").Text = "9999"
            Ctl(Of Control)(f, "txtKaisyuCd1").Text = "0001"
            Ctl(Of Control)(f, "txtUrl").Text = "https://z139.example.jp/shop"
            Ctl(Of Control)(f, "txtMail").Text = "order@z139.example.jp"
            ' The customer is saved first; entering the same code again must then load it, shown
            ' by the mode label 修正.
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
            '登録した得意先を呼び出す
            Ctl(Of Control)(f, "txtCd").Text = "Z139U"
            Invoke(f, "txtCd_Validated", Nothing, EventArgs.Empty)
            Assert.Equal("修正", Ctl(Of Label)(f, "lblMode").Text)
            ' Opened returns what the click passed on for opening; the mail button adds the
            ' mailto: prefix to the stored address.
            Assert.Equal({"https://z139.example.jp/shop"}, Opened(Sub() Ctl(Of Button)(f, "btnUrl").PerformClick()))
            Assert.Equal({"mailto:order@z139.example.jp"}, Opened(Sub() Ctl(Of Button)(f, "btnMail").PerformClick()))
        End Using
    End Sub

    ''' <summary>
    ''' 締切形式（FRM_M32_003）で月締・締日1 を 20・締日2 を 0（使わない）・締日3 を 10 にして OK を押すと、締日の順序のエラーを出して閉じない
    ''' </summary>
    <Fact>
    Public Sub SimeTypeDialog_Slot3BeforeSlot1_IsRejected()
        Using f As New FRM_M32_003()
            ' The closing days are 20, 0 (unused) and 10; slot 3 falls before slot 1, so the order
            ' check fails.
            f.m_SIME_TYPE = FKDef.genmSimeType.Tuki
            f.m_SIME_YMD1 = 20 : f.m_KAISYU_CD1 = "0001"
            f.m_SIME_YMD2 = 0
            f.m_SIME_YMD3 = 10 : f.m_KAISYU_CD3 = "0001"
            f.Show()
            Application.DoEvents()
            Assert.Contains("締日は　締日1＜締日2＜締日3　でなければいけません",
                            WithMessages(f, Sub() Invoke(f, "btnOk_Click", f, EventArgs.Empty), Sub(t) Application.DoEvents()))
            ' A DialogResult other than OK means the dialog stayed open.
            Assert.NotEqual(DialogResult.OK, f.DialogResult)
        End Using
    End Sub

    ''' <summary>
    ''' 一覧の行に請求先（口座 Z139K を持つ得意先）の項目を読み込むと、口座コードと口座名がそれぞれの列（62・63）に入る
    ''' </summary>
    <Fact>
    Public Sub Itiran_ParentFields_KeepAccountCodeAndName()
        FK01.gcnnMain.RunSql("INSERT INTO M24_KOZA (KAISYA_CD, KOZA_CD, KOZA_NM, SIYO_KBN) VALUES (@kai, 'Z139K', 'Z139口座', 1)", 0, New SqlParameter("@kai", C_KAI))
        ' Z139P is its own billing customer (SEQSK_CD equal to its code, OYA_FL 1) and holds
        ' account Z139K.
        FK01.gcnnMain.RunSql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, OYA_FL, SIYO_KBN, KOZA_CD, CNTER, TRK_YMD, MNT_YMD) VALUES (@kai, 'Z139P', '請求先', '請求先', 'Z139P', 1, 1, 'Z139K', 0, @d, @d)",
                             0, New SqlParameter("@kai", C_KAI), New SqlParameter("@d", Now))
        Using f As New CustomerEntryForm()
            f.Show()
            Application.DoEvents()
            Invoke(f, "ShowItiranPanel")
            Dim sv As FarPoint.Win.Spread.SheetView = Ctl(Of FarPoint.Win.Spread.FpSpread)(f, "spdMaster").ActiveSheet
            ' Guarantees a row 0 for the values to land in.
            If sv.RowCount = 0 Then sv.RowCount = 1
            Dim args As Object() = {"Z139P", 0, ""}
            ' MethodInfo.Invoke writes ByRef arguments back into args, so args(2) shows what the
            ' method left in its third argument, which is expected to stay empty.
            f.GetType().GetMethod("ReadOyaIzonKoumoku", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)
            Assert.Equal("", CStr(args(2)))
            Assert.Equal("Z139K", sv.Cells(0, 62).Text.Trim)
            Assert.Equal("Z139口座", sv.Cells(0, 63).Text.Trim)
        End Using
    End Sub
End Class
