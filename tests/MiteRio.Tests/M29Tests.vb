' Exercises the staff master screen against the database, using company 0001. The constructor
' seeds department Z29 and staff row Z291 before every test, and Cleanup removes every
' Z29-prefixed staff row, that department, any sales and receipt total rows for office Z29, and
' the ZT-prefixed log rows. Screen tests open the form through Open, which waits in WaitIdle until
' the form is enabled and both background workers are idle. They then type into cells with Edit
' and read the stored staff back through Tanto. Dialogs that appear while a handler is running are
' answered by a WinForms Timer that polls Application.OpenForms, because the invoked handler does
' not return until its dialog closes.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 097 担当者登録（M29）：開くと担当者（M29_TANTO）を一覧に出し、名称を変えた行と最終行に入れた新しい担当者を登録（F5）で
''' M29_TANTO に書くこと。登録済みのコードを新しい行に入れると拒むこと。対象変更（F8）で部課を選ぶと部課（M28_BUKA）の一覧に替わること。
''' 画面は Main と同じく New StaffMasterForm で作って表示し、セルはエディタを開いて入力する（表示が要る：xvfb-run）。
''' エクセル（F10）は保存先に一覧の担当者を見出し付きで書くこと（保存先のダイアログは示された名前のまま「保存」で答える）。
''' 会社 0001 に部課 Z29 と担当者 Z291 を作り、Z292 とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class M29Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Every seed, cleanup and read-back statement binds this company code, so all data the tests
    ''' create or check is confined to it.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M29", C_KAI)
        ' Each seed insert is asserted to return 0, so a failed seed stops the test in the
        ' constructor rather than at a later, less obvious assertion. The department goes in first
        ' because the staff row inserted next refers to BUKA_CD Z29.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_NM, BUKA_RM, JIGYOU_CD, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, 'Z29', N'Ｚ部課', N'Ｚ部', '0001', 0, '9999', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI))))
        ' The seeded staff row has the short name 担一 and separate mail and password values; later
        ' assertions rely on the short name surviving an edit of the name, and on the Excel mail
        ' columns showing the mail values.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, PASS, MAIL, MAIL_ACCOUNT, SIYO_KBN, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, 'Z291', N'担当一', N'担一', 'Z29', 'pw291', N'z291@example.jp', N'z291acc', 1, 0, '9999', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI))))
    End Sub

    Protected Overrides Sub Cleanup()
        ' LIKE 'Z29%' also matches Z292, which the F5 test creates through the screen. Staff rows
        ' are deleted before the department they refer to.
        FK01.gcnnMain.RunSql("DELETE FROM M29_TANTO WHERE KAISYA_CD = @kai AND TAN_CD LIKE 'Z29%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M28_BUKA WHERE KAISYA_CD = @kai AND BUKA_CD = 'Z29'", 0, New SqlParameter("@kai", C_KAI))
        ' Removes the sales and receipt total row inserted by the office delete check test.
        FK01.gcnnMain.RunSql("DELETE FROM R11_URINYUKN WHERE KAISYA_CD = @kai AND JIGYOU_CD = 'Z29'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' The table name is concatenated from a fixed array; only the company code is bound as
            ' a parameter.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' The non-public worker properties are looked up by name through reflection. If a property
        ' is renamed, GetProperty returns Nothing and the call throws.
        Dim busy = Function(PI_Name As String) CType(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' The loop runs at least once and pumps messages so that worker completion events can run
        ' on the UI thread. It stops when the form is enabled and both workers are idle, or after
        ' 30 s without failing, in which case the assertions that follow report the problem.
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse busy("bgWorkerKousin") OrElse busy("bgWorkerHyoji")) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>セルのエディタを開いて PI_Text を入れ、セルへ反映する</summary>
    Private Shared Sub Edit(ByVal f As Form, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Text As String)
        ' The value passes through the cell editor: the editor is opened, its text is set, and
        ' CellUpdateFromEditor commits it to the cell, as typing would.
        Invoke(f, "ShowEditor", PI_Row, PI_Col)
        CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control).Text = PI_Text
        Invoke(f, "CellUpdateFromEditor")
    End Sub

    ''' <summary>開いて一覧の表示を待つ</summary>
    Private Shared Function Open() As StaffMasterForm
        Dim f As New StaffMasterForm()
        ' Show runs inside WithMessages, so any message raised while the list first loads is
        ' collected, and Assert.Empty fails the test at this point.
        Assert.Empty(WithMessages(f, Sub() f.Show(), Sub(t) WaitIdle(f)))
        Return f
    End Function

    Private Shared Function RowOf(ByVal sh As SheetView, ByVal PI_Col As Integer, ByVal PI_Cd As String) As Integer
        ' First throws when no row holds the code, so a missing row fails at the lookup.
        Return Enumerable.Range(0, sh.RowCount).First(Function(r) sh.Cells(r, PI_Col).Text = PI_Cd)
    End Function

    Private Shared Function Tanto() As String()
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT TAN_CD, TAN_NM, TAN_RM, BUKA_CD FROM M29_TANTO WHERE KAISYA_CD = @kai AND TAN_CD LIKE 'Z29%' ORDER BY TAN_CD", ds, "M29", New SqlParameter("@kai", C_KAI))
        ' Each row becomes TAN_CD:TAN_NM:TAN_RM:BUKA_CD with the values trimmed, e.g. the seeded
        ' row gives "Z291:担当一:担一:Z29". The ORDER BY keeps the array in code order for comparison.
        Return ds.Tables("M29").Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray.Select(Function(v) CStr(v).Trim))).ToArray
    End Function

    <Fact>
    Public Sub Load_ListsTheStaff_F5WritesAChangedAndANewRow()
        Using f As StaffMasterForm = Open()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            '列 2 部課コード・3 部課略称・4 担当者コード・5 氏名・6 略称
            Dim r As Integer = RowOf(sh, 4, "Z291")
            Assert.Equal({"Z29", "担当一"}, {sh.Cells(r, 2).Text, sh.Cells(r, 5).Text})
            Edit(f, r, 5, "担当一改")
            ' The last row is the blank entry row.
            Dim last As Integer = sh.RowCount - 1
            ' The short name is left empty. The final assertion expects it to be stored equal to
            ' the name, 担当二.
            Edit(f, last, 2, "Z29")
            Edit(f, last, 4, "Z292")
            Edit(f, last, 5, "担当二")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f)))
        End Using
        ' The edited row keeps its short name 担一; only the name changes.
        Assert.Equal({"Z291:担当一改:担一:Z29", "Z292:担当二:担当二:Z29"}, Tanto())
    End Sub

    <Fact>
    Public Sub F5_NewRowWithARegisteredCode_IsRefused()
        Using f As StaffMasterForm = Open()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Dim last As Integer = sh.RowCount - 1
            ' Code Z291 is already registered, so this new row is expected to be refused.
            Edit(f, last, 4, "Z291")
            Edit(f, last, 5, "担当二")
            Assert.Contains("指定されたｺｰﾄﾞは既に登録されています。", String.Join("|", WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f))))
        End Using
        ' The table is unchanged, so the edit to Z291's own row did not happen either.
        Assert.Equal({"Z291:担当一:担一:Z29"}, Tanto())
    End Sub

    <Fact>
    Public Sub F8_ChoosingDepartments_ListsTheDepartments()
        Using f As StaffMasterForm = Open()
            Dim msgs As New List(Of String)
            ' Ticks run on the UI thread while SubF8Syori waits inside the dialog's message loop.
            ' BeginInvoke defers the radio choice and the click until after the tick handler
            ' returns.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        ' ToList takes a snapshot, because closing the dialog changes OpenForms.
                        For Each dlg As TargetSelectionForm In Application.OpenForms.OfType(Of TargetSelectionForm).Where(Function(x) x.Visible).ToList()
                            Dim box As TargetSelectionForm = dlg
                            box.BeginInvoke(New Action(
                                Sub()
                                    ' Chooses the radio button whose Tag is 1, then clicks the
                                    ' first button whose DialogResult is not Cancel.
                                    box.Controls.OfType(Of RadioButton).First(Function(rb) CInt(rb.Tag) = 1).Checked = True
                                    box.Controls.OfType(Of Button).First(Function(b) b.DialogResult <> DialogResult.Cancel).PerformClick()
                                End Sub))
                        Next
                    End Sub
                t.Start()
                Invoke(f, "SubF8Syori")
            End Using
            ' The department list may still be loading after the dialog closes.
            WaitIdle(f)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Dim r As Integer = RowOf(sh, StaffMasterForm.enmColBk.Cd, "Z29")
            Assert.Equal({"0001", "Ｚ部課"}, {sh.Cells(r, StaffMasterForm.enmColBk.JigyouCd).Text, sh.Cells(r, StaffMasterForm.enmColBk.Nm).Text})
        End Using
    End Sub

    <Fact>
    Public Sub F10_WritesTheStaffIntoTheBook()
        ' The temporary directory is set to m_dir so the workbook lands where the test reads it
        ' afterwards.
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = IO.Path.GetDirectoryName(GetType(M29Tests).Assembly.Location)
        Using f As StaffMasterForm = Open()
            Dim msgs As New List(Of String)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        ' Any visible form other than the screen is either the save dialog,
                        ' recognised by a button labelled Save, or a message box. A message box's
                        ' text is taken from its private msgbox_text field when that field exists,
                        ' otherwise from its caption, then recorded and the box closed.
                        For Each dlg As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x IsNot f).ToList()
                            Dim box As Form = dlg
                            Dim save As Button = box.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Save")
                            If save Is Nothing Then
                                Dim fi As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, box.Text, CStr(fi.GetValue(box))))
                                box.BeginInvoke(New Action(AddressOf box.Close))
                            Else
                                box.BeginInvoke(New Action(Sub() save.PerformClick()))
                            End If
                        Next
                    End Sub
                t.Start()
                Invoke(f, "SubF10Syori")
            End Using
            '書いたブックは COM08_OpenFile（xdg-open）に渡り、メッセージは出ない
            Assert.Empty(msgs)
        End Using
        ' The file name is the one the save dialog proposed, accepted unchanged.
        Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(IO.Path.Combine(m_dir, "担当者リスト.xlsx")))
            Dim ws As OfficeOpenXml.ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' Columns are located by their header text in row 1; the +1 converts 0-based IndexOf
            ' results to the 1-based cell indexes.
            Dim hdr As String() = Enumerable.Range(1, ws.Dimension.End.Column).Select(Function(c) ws.Cells(1, c).Text).ToArray
            ' Scans data rows 2 to the last row. Single fails if Z291 appears in none of them or
            ' in more than one.
            Dim r As Integer = Enumerable.Range(2, ws.Dimension.End.Row - 1).Single(Function(x) ws.Cells(x, Array.IndexOf(hdr, "担当者コード") + 1).Text = "Z291")
            ' The 部課 column holds the department's short name Ｚ部, not its code.
            Assert.Equal({"担当一", "Ｚ部"}, {ws.Cells(r, Array.IndexOf(hdr, "担当者名") + 1).Text, ws.Cells(r, Array.IndexOf(hdr, "部課") + 1).Text})
            'メールの列にはパスワードでなくメールアドレスとアカウントが出る
            Assert.Equal({"z291@example.jp", "z291acc"}, {ws.Cells(r, Array.IndexOf(hdr, "メールアドレス") + 1).Text, ws.Cells(r, Array.IndexOf(hdr, "メールアカウント") + 1).Text})
        End Using
    End Sub

    ''' <summary>得意先売上入金累計（R11_URINYUKN）にだけ使われている事業所は、削除できないと答える</summary>
    <Fact>
    Public Sub OfficeDeleteCheck_OfficeUsedOnlyInTheSalesAndReceiptTotals_IsRefused()
        ' Office Z29 gets one sales and receipt total row and has no other use here, so the
        ' refusal can only come from this table.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO R11_URINYUKN (KAISYA_CD, JIGYOU_CD, SEQSK_CD, TOKSK_CD, DEN_YMD, CNTER) VALUES (@kai, 'Z29', 'Z29', 'Z29', '20240101', 0)",
            0, New SqlParameter("@kai", C_KAI))))
        Dim msg As String = ""
        ' A result of -255 means refused, and msg receives text naming the table that blocks
        ' deletion.
        Assert.Equal(-255, New OfficeRepository(FK01.gcnnMain).FncDeleteCheck("Z29", msg))
        Assert.Contains("得意先売上入金累計", msg)
    End Sub

    ''' <summary>
    ''' 海外文書を使うとき（運用設定 GAIKOKU_RIYO）担当者の一覧に出る画像フォルダのボタンは、サイン画像を置くフォルダ（FK01.gstrImgDirNm）を
    ''' xdg-open に渡す
    ''' </summary>
    <Fact>
    Public Sub ImageFolderButton_OpensTheImageFolder()
        ' The globals are saved and restored in Finally so that later tests in the FK01 collection
        ' see their original values.
        Dim saved As Object() = {FK01.gstrImgDirNm, FK01.gunyGAIKOKU_RIYO}
        FK01.gstrImgDirNm = IO.Path.Combine(m_dir, "Image")
        ' Turning on overseas documents makes the image folder button available.
        FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari
        Try
            Using f As StaffMasterForm = Open()
                Assert.Equal({FK01.gstrImgDirNm}, Opened(Sub() Ctl(Of Button)(f, "btnOpenImgDir").PerformClick()))
            End Using
        Finally
            FK01.gstrImgDirNm = CStr(saved(0))
            ' The value was boxed into the Object array, so CInt converts it back.
            FK01.gunyGAIKOKU_RIYO = CInt(saved(1))
        End Try
    End Sub
End Class
