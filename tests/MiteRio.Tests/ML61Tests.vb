' Runs the label issue form against the database and checks three things: the Excel it produces,
' the refusal of a reversed range, and the paper and start position carried to the next session
' through the ini. Open prepares the module's shared ini and search state by reflection and shows
' the form. Around the Load it snapshots and restores every writable static field of FK01, then
' runs the remaining initialization steps. Issue sets the conditions and runs F10 while a timer on
' the UI thread handles each window that opens: previews are exported and closed, and other
' windows are recorded as messages and closed. Because Open rereads the ini each time, a second
' Open sees what the first form's closing wrote.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 090 ラベル発行（ML61）：得意先のコードの範囲で発行（F10、プレビュー）すると、帳票のひな形 FkHb_ListFmtML61_ラベル発行.xlsx
''' （setup/ から bin/ へ）に範囲の得意先の名前・住所を流し込むこと。得意先の範囲が逆なら発行しないこと。閉じるときに用紙と開始位置を ini に書き、次に開いた画面がそれを選んでいること。
''' 画面は Main と同じく ini の値と検索条件を用意して New LabelIssueForm で作って表示する（表示が要る：xvfb-run）。
''' 画面の Load（InitDisplay）は共通の初期化 FK01_Initialize をもう一度呼び、それは起動引数（会社・担当者・端末）を読む。
''' テストの起動引数はテストの実行のものなので、その初期化は断られ（メッセージを閉じる）、ProgramTestBase が入れた値は書き換わる。
''' そこで表示のあと FK01 の値を表示の前に戻し、InitDisplay が初期化のあとに続ける画面の初期化（InitFormInfo・ClearHeader・
''' ClearDetail・ClearButton・ClearPrinter）を同じ順に呼ぶ。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に得意先 ZL61A・ZL61B（住所付き）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class ML61Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("ML61", C_KAI, "ZT61", "ZTPC61", "ラベル発行")
        ' The preview's Excel output goes to the test directory, where
        ' F10_FillsTheLabelsOfTheCustomersInTheRange reads it back.
        FK01.gstrMyTmpDirNm = m_dir
        ' Templates are looked up in the folder that holds the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(ML61Tests).Assembly.Location)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Delivery destinations are removed before the customers, both by the ZL61 code prefix
        ' that AddCustomers uses.
        For Each s As String In New String() {"DELETE FROM M33_NOUNYUSAKI WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZL61%'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZL61%'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Sub AddCustomers()
        ' Each string is the code, name, postcode and address part of the VALUES list, spliced in
        ' between the company parameter and the fixed columns.
        For Each c As String In {"'ZL61A', N'ラベル得意先Ａ', '100-0001', N'東京都千代田区１－１'", "'ZL61B', N'ラベル得意先Ｂ', '530-0001', N'大阪府大阪市北区２－２'"}
            ' RunSql's result must be 0 for each of the two customers.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, POST_NO, ADR1, SEQSK_CD, TOKSK_RM, KEISYO_NM, SIYO_KBN, OYA_FL, TUKA_CD, CNTER)" &
                " VALUES (@kai, " & c & ", 'ZL61', 'ZL61', N'様', 1, 1, 'JPY', 0)", 0, New SqlParameter("@kai", C_KAI))))
        Next
    End Sub

    ''' <summary>Main と同じく ini の値と検索条件を用意して画面を作って表示し、Load の FK01_Initialize が書き換えた値を戻して画面の初期化を続ける</summary>
    Private Shared Function Open() As LabelIssueForm
        Dim main As Type = GetType(LabelIssueForm).Assembly.GetType("MiteRio.MDL_ML61_Main")
        ' Rereading the ini here is what lets a new form pick up values that a closed one saved.
        ML61_Const.MyIniData = CType(main.GetMethod("GetIniData").Invoke(Nothing, Nothing), Hashtable)
        ML61_Const.MyOutputJyoken = CType(main.GetMethod("SetInitSerchData", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing), Hashtable)
        ML61_Const.MySearchFlg = False
        ' Only static fields that can change (not constants, not ReadOnly) are snapshotted. Their
        ' values are written back in the same order after the Load.
        Dim fields As FieldInfo() = GetType(FK01).GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).Where(Function(fi) Not fi.IsLiteral AndAlso Not fi.IsInitOnly).ToArray
        Dim saved As Object() = fields.Select(Function(fi) fi.GetValue(Nothing)).ToArray
        Dim f As New LabelIssueForm()
        ' Showing inside WithMessages closes the message from the refused initialization, so Show
        ' can return.
        WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents())
        ' If the Load put a different connection into gcnnMain, that new one is disposed before
        ' the saved connection is written back, so it does not stay open.
        If FK01.gcnnMain IsNot saved(Array.IndexOf(fields, GetType(FK01).GetField("gcnnMain"))) Then FK01.gcnnMain.Dispose()
        For i As Integer = 0 To fields.Length - 1
            fields(i).SetValue(Nothing, saved(i))
        Next
        ' These run after the restore, so they see the test's company, user and terminal rather
        ' than the values the Load left behind.
        For Each m As String In {"InitFormInfo", "ClearHeader", "ClearDetail", "ClearButton", "ClearPrinter"}
            Invoke(f, m)
        Next
        Return f
    End Function

    ''' <summary>得意先 PI_Fr～PI_To のラベルを発行（F10、プレビュー）し、出たメッセージを返す。プレビューは Excel に書き出す</summary>
    Private Shared Function Issue(ByVal f As LabelIssueForm, ByVal PI_Fr As String, ByVal PI_To As String, ByVal previews As List(Of String)) As List(Of String)
        ' Sets customer mode, customers only and preview on. The preview is what the timer below
        ' exports instead of printing.
        Ctl(Of RadioButton)(f, "rdoToksk").Checked = True
        Ctl(Of CheckBox)(f, "chkTokskOnly").Checked = True
        Ctl(Of CheckBox)(f, "chkPrintPrev").Checked = True
        Ctl(Of Control)(f, "txtTokskCd_Fr").Text = PI_Fr
        Ctl(Of Control)(f, "txtTokskCd_To").Text = PI_To
        Dim msgs As New List(Of String)
        ' The timer ticks on the UI thread while SubF10Syori waits on a dialog or preview. That is
        ' how windows that would otherwise block the call get answered.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    ' The list is copied first because closing forms changes
                    ' Application.OpenForms.
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        ' The issuing form, hidden forms and FRM_COM09_001 are left alone.
                        If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                        If TypeOf frm Is FRM_COM01_Preview Then
                            previews.Add(frm.Text)
                            CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                        Else
                            ' A message box's text is taken from its private msgbox_text field; a
                            ' window without that field is recorded by its title.
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                        End If
                        ' Close is queued with BeginInvoke so the form closes after the handler
                        ' returns. Closing a modal window lets the F10 call continue.
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            ' Runs synchronously. The Using then disposes the timer, so nothing answers windows
            ' after Issue returns.
            Invoke(f, "SubF10Syori")
        End Using
        Return msgs
    End Function

    <Fact>
    Public Sub F10_FillsTheLabelsOfTheCustomersInTheRange()
        AddCustomers()
        Dim previews As New List(Of String)
        Using f As LabelIssueForm = Open()
            ' Both customers fall in ZL61A to ZL61B, and the issue must raise no message at all.
            Assert.Empty(Issue(f, "ZL61A", "ZL61B", previews))
        End Using
        ' Exactly one preview must open for the two customers.
        Assert.Single(previews)
        Dim cells As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "ラベル.xlsx")))
            ' Every non-empty cell of every sheet is collected as trimmed text.
            cells = pkg.Workbook.Worksheets.SelectMany(Function(ws) ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim)).ToList()
        End Using
        For Each s As String In {"ラベル得意先Ａ", "ラベル得意先Ｂ", "東京都千代田区１－１", "大阪府大阪市北区２－２"}
            ' Contains is used, so a value written inside a longer cell text also counts.
            Assert.Contains(cells, Function(v) v.Contains(s))
        Next
    End Sub

    <Fact>
    Public Sub Closing_RemembersThePaperAndStartPosition()
        Using f As LabelIssueForm = Open()
            ' These three selections are what the closing processing is expected to write to the
            ' ini.
            Ctl(Of Ctl_GcColorCombo)(f, "cboYousi").SelectedIndex = 1
            Ctl(Of Ctl_GcColorCombo)(f, "cboCol").SelectedIndex = 4
            Ctl(Of Ctl_GcColorCombo)(f, "cboRow").SelectedIndex = 2
            ' Closing explicitly runs the form's closing processing before the second Open rereads
            ' the ini.
            f.Close()
        End Using
        Using f As LabelIssueForm = Open()
            ' The second form must show the same three indexes.
            Assert.Equal({1, 4, 2}, {"cboYousi", "cboCol", "cboRow"}.Select(Function(n) Ctl(Of Ctl_GcColorCombo)(f, n).SelectedIndex).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub F10_ReversedCustomerRange_IsRefused()
        AddCustomers()
        Dim previews As New List(Of String)
        Using f As LabelIssueForm = Open()
            ' The messages Issue returns must include the reversed-range warning constant.
            Assert.Contains(ML61_Const.CMSG_W_RANGE_DEN_T, Issue(f, "ZL61B", "ZL61A", previews))
        End Using
        ' No preview opens when the range is refused.
        Assert.Empty(previews)
    End Sub
End Class
