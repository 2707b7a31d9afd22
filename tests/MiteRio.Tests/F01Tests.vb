' Drives the master-import screen end to end against the database. Each test builds a real
' FRM_F01_001, shows it, sets its controls by name and clicks a button. A 200 ms WinForms Timer
' picks up every other visible form that opens, records its text and closes it, so the modal boxes
' do not block the click. The constructor points the temporary and registry directory globals at
' the test directory, writes the saved item order there and inserts customer ZTF01 for the import
' rows to reference. Import and Nounyu serve the two F5 tests: one drives the screen, the other
' reads back the ZTN delivery rows in code order.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit

''' <summary>
''' 119 マスタインポート（F01）：保存した項目の並び（F01_Config_Nounyu）で納入先マスタを選び、カンマ区切り UTF-8 のファイルを
''' 取込（F5）すると、1 行ずつ納入先（M33_NOUNYUSAKI）に書き、追加件数を知らせること。未登録の得意先コードを含むファイルは
''' 行と列を示して断り、1 行も書かないこと。雛形出力は取込の項目を見出しに並べたブックを保存先に書くこと。画面は Main と同じく New FRM_F01_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001 に得意先 ZTF01 を作り、納入先 ZTN01・ZTN02 と共に後で消す。
''' </summary>
<Collection("FK01")>
Public Class F01Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private m_savedRegDir As String       'FK01.gstrMyRegDirNm（Cleanup で戻す）

    Public Sub New()
        MyBase.New("F01", C_KAI, "ZT01", "ZTPC01", "マスタインポート")
        FK01.gstrMyTmpDirNm = m_dir
        ' Keep the process-wide value before overwriting it so Cleanup can restore it; otherwise
        ' later tests in the shared "FK01" collection would still read this test's directory.
        m_savedRegDir = FK01.gstrMyRegDirNm
        FK01.gstrMyRegDirNm = m_dir
        ' Import expects the screen to list the delivery code and then these three items in
        ' exactly this order.
        File.WriteAllLines(Path.Combine(m_dir, "F01_Config_Nounyu"), {"納入先名１", "納入先略名", "得意先コード"})
        ' A non-zero result fails the constructor, so no test runs without the customer that every
        ' valid import row names in its fourth column.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_TIME, KAKUTEI_TIME, TRK_YMD, MNT_YMD, CNTER) " &
                                                     "VALUES (@kai, 'ZTF01', 'ZTF01', 'Ｚ得意先', 'Ｚ得意先', GETDATE(), GETDATE(), GETDATE(), GETDATE(), 0)", 0,
                                                     New SqlParameter("@kai", C_KAI))))
    End Sub

    Protected Overrides Sub Cleanup()
        ' m_savedRegDir stays Nothing until the constructor assigns it, so a call made before then
        ' leaves the global untouched.
        If m_savedRegDir IsNot Nothing Then FK01.gstrMyRegDirNm = m_savedRegDir
        ' Delivery rows go before the customer they name. The LIKE patterns also catch rows left
        ' by a run that failed part way.
        For Each s As String In New String() {"DELETE FROM M33_NOUNYUSAKI WHERE KAISYA_CD = @kai AND NOUNYU_CD LIKE 'ZTN%'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZTF01'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' The result is not checked, so a statement that deletes nothing does not stop the
            ' remaining deletes.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>PI_Lines をファイルに書き、納入先マスタ・UTF-8・カンマ区切りでそれを取込（F5）して、出たメッセージの文言を返す</summary>
    Private Function Import(ByVal PI_Lines As String()) As List(Of String)
        ' The file name is fixed and is overwritten on each call, so each test sees only its own
        ' lines.
        Dim file As String = Path.Combine(m_dir, "nounyu.csv")
        ' UTF8Encoding(False) writes no byte-order mark, and the UTF-8 option is selected on the
        ' form below to match.
        IO.File.WriteAllLines(file, PI_Lines, New UTF8Encoding(False))
        Dim msgs As New List(Of String)
        Using f As New FRM_F01_001()
            f.Show()
            ' Pumping messages once lets the form's load handlers fill the combo and list before
            ' the test touches them.
            Application.DoEvents()
            Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(f, "cboMaster")
            ' Single throws unless exactly one entry starts with the delivery-master name, so a
            ' renamed or duplicated entry fails here rather than importing into the wrong master.
            cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).Single(Function(i) cbo.Items(i).Text.StartsWith("納入先"))
            ' This proves the item list came from F01_Config_Nounyu. Trim ignores any padding in
            ' the displayed text.
            Assert.Equal(New String() {"納入先コード", "納入先名１", "納入先略名", "得意先コード"},
                         Ctl(Of ListView)(f, "listViewSaki").Items.Cast(Of ListViewItem).Select(Function(i) i.Text.Trim).ToArray)
            Ctl(Of RadioButton)(f, "radMoji_UTF8").Checked = True
            Ctl(Of RadioButton)(f, "radKugiri_Comma").Checked = True
            Ctl(Of CheckBox)(f, "chkKoumokuId").Checked = False
            Ctl(Of Control)(f, "txtFilePath").Text = file
            ' Message boxes raised by F5 are modal, so PerformClick does not return until they
            ' close. Timer ticks still run inside the modal loop on the UI thread and close them.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' The main form, hidden forms and any FRM_COM09_001 are skipped, so
                            ' only boxes raised by the click are recorded.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            ' The box text is read from the private msgbox_text field through
                            ' reflection. A form without that field is recorded by its caption
                            ' instead.
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            ' ToList above copies OpenForms, so closing a form cannot disturb the
                            ' enumeration. BeginInvoke defers the Close until the tick has
                            ' finished, which ends the modal loop and lets the click continue.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                ' This returns only after F5 has finished and every box it raised has been closed
                ' by the timer.
                f.btnF5.PerformClick()
            End Using
        End Using
        ' The texts are in the order the boxes appeared. The timer has already been disposed, so
        ' no further tick can add to the list.
        Return msgs
    End Function

    Private Shared Function Nounyu() As DataTable
        Dim ds As New DataSet
        ' Only a non-negative result is required, so an empty table still passes and the row count
        ' is checked by the caller.
        Assert.True(CInt(FK01.gcnnMain.ExecuteAdapter("SELECT NOUNYU_CD, NOUNYU_NM1, NOUNYU_RM, TOKSK_CD FROM M33_NOUNYUSAKI WHERE KAISYA_CD = @kai AND NOUNYU_CD LIKE 'ZTN%' ORDER BY NOUNYU_CD",
                                                           ds, "T", New SqlParameter("@kai", C_KAI))) >= 0)     '0 件は 15
        Return ds.Tables("T")
    End Function

    <Fact>
    Public Sub F5_ImportsEachLineIntoTheDeliveryMaster()
        ' Two valid lines; the single expected message reports 2 added rows.
        Dim msgs As List(Of String) = Import({"ZTN01,Ｚ納入先１,Ｚ納１,ZTF01", "ZTN02,Ｚ納入先２,Ｚ納２,ZTF01"})
        Assert.Equal(1, msgs.Count)
        Assert.Contains("追加データ数 = 2件", msgs(0))
        Dim dt As DataTable = Nounyu()
        Assert.Equal(2, dt.Rows.Count)
        ' Rows are ordered by code, so index 1 is ZTN02. Each value is trimmed because fixed-width
        ' columns may come back padded.
        Assert.Equal(New Object() {"ZTN02", "Ｚ納入先２", "Ｚ納２", "ZTF01"}, dt.Rows(1).ItemArray.Select(Function(v) CObj(CStr(v).Trim)).ToArray)
    End Sub

    <Fact>
    Public Sub F5_WithAnUnknownCustomer_IsRefusedAndWritesNothing()
        Dim msgs As List(Of String) = Import({"ZTN01,Ｚ納入先１,Ｚ納１,ZTF01", "ZTN02,Ｚ納入先２,Ｚ納２,ZTFXX"})
        Assert.Equal(1, msgs.Count)
        Assert.StartsWith("2行目", msgs(0))
        Assert.Contains("(4列目) に未登録のコードが指定されています", msgs(0))
        ' Zero rows means the valid first line was not written either, so the import is
        ' all-or-nothing.
        Assert.Equal(0, Nounyu().Rows.Count)
    End Sub

    <Fact>
    Public Sub OutTemplate_WritesTheImportItemsAsHeaders()
        Dim file As String = Path.Combine(m_dir, "雛形.xlsx")
        Dim msgs As New List(Of String)
        Using f As New FRM_F01_001()
            f.Show()
            Application.DoEvents()
            Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(f, "cboMaster")
            cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).Single(Function(i) cbo.Items(i).Text.StartsWith("納入先"))
            '保存先のダイアログにはファイル名を入れて保存、ほかは文言を取って閉じる
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Tag marks a form this handler has already dealt with, so a later
                            ' tick that fires before the form has closed does not act on it twice.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            frm.Tag = "done"
                            Dim box As Form = frm
                            ' The save-location dialog is recognised by its caption and answered
                            ' rather than closed.
                            If frm.Text = "保存先のファイルを指定してください" Then
                                box.BeginInvoke(New Action(
                                    Sub()
                                        ' The dialog's one combo box holding the default name
                                        ' ending in the template file name receives the full
                                        ' target path; Single fails if there is not exactly one.
                                        box.Controls.OfType(Of ComboBox).Single(Function(c) c.Text.EndsWith("インポート雛形.xlsx")).Text = file
                                        ' Clicking the AcceptButton performs the save, and the
                                        ' dialog then closes itself.
                                        CType(box.AcceptButton, Button).PerformClick()
                                    End Sub))
                                ' The save dialog is not added to msgs, so the emptiness check
                                ' below means no other box appeared.
                                Continue For
                            End If
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            box.BeginInvoke(New Action(AddressOf box.Close))
                        Next
                    End Sub
                t.Start()
                Ctl(Of Button)(f, "btnOutTemplate").PerformClick()
            End Using
        End Using
        ' Any error or notice box would have been recorded here.
        Assert.Empty(msgs)
        Using pkg As New OfficeOpenXml.ExcelPackage(New FileInfo(file))
            Dim ws As OfficeOpenXml.ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' The headings are read from row 1, from column 1 to the last used column. They must
            ' equal the four items the import list shows.
            Assert.Equal(New String() {"納入先コード", "納入先名１", "納入先略名", "得意先コード"},
                         Enumerable.Range(1, ws.Dimension.End.Column).Select(Function(c) ws.Cells(1, c).Text.Trim).ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' クリップボードから読み込む：エクセルからコピーしたタブ区切りの行を、確かめて（はい）カンマ区切りの設定ならカンマに替えて
    ''' 一時フォルダの「納入先….txt」に書き、読込先に入れる。取込（F5）はそれを納入先に書く
    ''' </summary>
    <Fact>
    Public Sub ReadClip_WritesTheCopiedRowsAndF5ImportsThem()
        ' Tab-separated rows joined by CRLF with no trailing line break; the saved file must
        ' reproduce this with commas in place of tabs.
        Clipboard.SetText("ZTN01" & vbTab & "Ｚ納入先１" & vbTab & "Ｚ納１" & vbTab & "ZTF01" & vbCrLf & "ZTN02" & vbTab & "Ｚ納入先２" & vbTab & "Ｚ納２" & vbTab & "ZTF01")
        Using f As New FRM_F01_001()
            f.Show()
            Application.DoEvents()
            Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(f, "cboMaster")
            cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).Single(Function(i) cbo.Items(i).Text.StartsWith("納入先"))
            Ctl(Of RadioButton)(f, "radMoji_UTF8").Checked = True
            Ctl(Of RadioButton)(f, "radKugiri_Comma").Checked = True
            Ctl(Of CheckBox)(f, "chkKoumokuId").Checked = False
            Ctl(Of RadioButton)(f, "radFrom_Clip").Checked = True
            ' DialogResult.Yes answers the confirmation prompt; the next line checks that the
            ' copy-then-click-yes prompt was among the texts.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnReadClip").PerformClick(), Sub(texts) Application.DoEvents(), DialogResult.Yes)
            Assert.Contains("コピーしたら「はい」をクリックしてください", String.Join("|", msgs))
            Dim file As String = Ctl(Of Control)(f, "txtFilePath").Text
            ' The file name is the selected master name plus .txt in the temporary directory.
            ' Backslashes in the form's path are turned into the host separator so it compares
            ' with Path.Combine.
            Assert.Equal(Path.Combine(m_dir, cbo.SelectedItem.Text & ".txt"), file.Replace("\", "/"))
            ' Commas replace tabs because the comma delimiter is selected; the line break between
            ' rows is kept as CRLF.
            Assert.Equal("ZTN01,Ｚ納入先１,Ｚ納１,ZTF01" & vbCrLf & "ZTN02,Ｚ納入先２,Ｚ納２,ZTF01", IO.File.ReadAllText(file, Encoding.UTF8))
            msgs = WithMessages(f, Sub() f.btnF5.PerformClick(), Sub(texts) Application.DoEvents())
            Assert.Contains("追加データ数 = 2件", String.Join("|", msgs))
        End Using
        ' Both rows are still present after the form is disposed, so the clipboard path writes
        ' just as the file path does.
        Assert.Equal(2, Nounyu().Rows.Count)
    End Sub
End Class
