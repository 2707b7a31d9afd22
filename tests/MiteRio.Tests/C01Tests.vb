' Drives the company-add form through its steps by calling its F11 handler once per step. It fills
' in the name, then the closing month and day, then copy source 0001, and answers the final
' confirmation with Yes through AnswerYes. The new company's code is found by comparing the
' company master before and after the run and is kept in m_NewCd. Cleanup uses m_NewCd to delete
' that company's rows from every table that has a KAISYA_CD column. The test then checks that each
' sales-year period runs from April 1 to March 31.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 093 会社データ新規追加（C01）：会社名・決算日（月日の入力欄）・複写元 0001 を入れて作成すると、会社マスタに会社ができ、
''' 販売年度（C02_HANB_NDO）の各期が決算日の翌日から決算日までになる。
''' 画面は Main と同じく New CompanyAddForm で作って表示し、各段で「次へ」（F11）の処理を呼び、確認には「はい」で答える（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データ（会社 0001）が前提。作った会社の行は後で全部消す。
''' </summary>
<Collection("FK01")>
Public Class C01Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Stays empty until the test has found the created company, so Cleanup deletes no company rows
    ''' when creation failed or never ran.
    ''' </summary>
    Private m_NewCd As String = ""

    Public Sub New()
        MyBase.New("C01")
    End Sub

    Protected Overrides Sub Cleanup()
        ' With no new code there is nothing company-specific to remove, and the log cleanup below
        ' is skipped too.
        If m_NewCd = "" Then Exit Sub
        Dim ds As New DataSet
        ' Asks the catalog for every table with a KAISYA_CD column, so rows copied from company
        ' 0001 into any table are removed without keeping a list of tables.
        FK01.gcnnMain.ExecuteAdapter("SELECT T.name AS TBL FROM sys.tables T INNER JOIN sys.columns C ON C.object_id = T.object_id WHERE C.name = 'KAISYA_CD'", ds, "T")
        For Each r As DataRow In ds.Tables("T").Rows
            ' The table name is concatenated because SQL parameters cannot name a table; it comes
            ' straight from sys.tables.
            FK01.gcnnMain.RunSql("DELETE FROM " & r("TBL").ToString & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", m_NewCd))
        Next
        ' Log and active-program rows are removed only under company 0001 and only for login IDs
        ' that start with ZT.
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", "0001"))
        Next
    End Sub

    ''' <summary>
    ''' Returns the trimmed codes of all companies; called before and after creation so the
    ''' difference is the new company.
    ''' </summary>
    Private Shared Function Kaisya() As List(Of String)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT KAISYA_CD FROM M02_KAISYA", ds, "M02")
        Return ds.Tables("M02").Rows.Cast(Of DataRow).Select(Function(r) r("KAISYA_CD").ToString.Trim).ToList()
    End Function

    ''' <summary>PI_Action の間に開いたメッセージボックスの文言を集め、「はい」で閉じる</summary>
    Private Shared Function AnswerYes(ByVal PI_Main As Form, ByVal PI_Action As Action) As List(Of String)
        ' Collects every String field of each dialog through reflection, so the message text is
        ' captured whatever field holds it.
        Dim texts As New List(Of String)
        ' The timer fires every 200 ms while a dialog is still open, so this set makes sure each
        ' dialog is read and answered only once.
        Dim handled As New HashSet(Of Form)
        ' A Tick-based timer runs on the UI thread, so it keeps firing inside the modal loop that
        ' PI_Action's dialog runs.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        ' Skips the form under test, hidden forms, FRM_COM09_001 forms and dialogs
                        ' already handled.
                        If frm Is PI_Main OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                            If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                        Next
                        Dim box As Form = frm
                        ' BeginInvoke defers closing until this tick returns; setting DialogResult
                        ' on a modal form ends its ShowDialog. The copy in box gives the lambda a
                        ' fixed form.
                        frm.BeginInvoke(New Action(Sub() box.DialogResult = DialogResult.Yes))
                    Next
                End Sub
            t.Start()
            ' Runs synchronously; when it returns, leaving Using disposes the timer and stops the
            ' polling.
            PI_Action()
        End Using
        Return texts
    End Function

    <Fact>
    Public Sub F11_CreatesCompanyWithFiscalYearsFromClosingDay()
        Dim before As List(Of String) = Kaisya()
        Dim f As CompanyAddForm = Nothing
        ' The constructor runs inside WithMessages with no owner form, and the messages it returns
        ' are discarded.
        WithMessages(Nothing, Sub() f = New CompanyAddForm(), Sub(texts)
                                                              End Sub)
        Dim msgs As List(Of String)
        Using f
            f.Show()
            ' Pumps messages so Load and Shown finish before the fields are filled.
            Application.DoEvents()
            Ctl(Of Control)(f, "txtNm").Text = "ZT Company"
            ' Each call advances one stage; here the name stage is completed.
            Invoke(f, "SubF11Syori")
            '決算日 3月31日（月・日だけの入力欄）
            Ctl(Of Ctl_GcColorDate)(f, "txtKessanMd").Value = New Date(2026, 3, 31)
            Invoke(f, "SubF11Syori")
            Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(f, "cboCopyKaisya")
            ' Picks the first item whose text starts with 0001; First throws if company 0001 is
            ' not offered as a copy source.
            cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).First(Function(i) cbo.Items(i).Text.StartsWith("0001"))
            Invoke(f, "SubF11Syori")
            ' Only this last step is expected to raise the confirmation; its texts feed both
            ' assertions below.
            msgs = AnswerYes(f, Sub() Invoke(f, "SubF11Syori"))
        End Using

        ' SingleOrDefault returns Nothing when no company appeared and throws when more than one
        ' did.
        m_NewCd = Kaisya().Except(before).SingleOrDefault()
        ' On failure the dialog texts are joined into the message to show why no company was made.
        Assert.True(m_NewCd IsNot Nothing, String.Join(" / ", msgs))
        Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.Contains("決算日：03月31日"))
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT FROM_YMD, TO_YMD FROM C02_HANB_NDO WHERE KAISYA_CD = @kai ORDER BY KISU", ds, "C02", New SqlParameter("@kai", m_NewCd))
        Dim rows As DataRowCollection = ds.Tables("C02").Rows
        Assert.True(rows.Count > 0)
        For Each r As DataRow In rows
            Assert.EndsWith("0401", r("FROM_YMD").ToString.Trim)
            Assert.EndsWith("0331", r("TO_YMD").ToString.Trim)
        Next
        ' The last period must end on March 31 of the year the current fiscal year closes. For
        ' example, 2025-05-10 gives month 5 > 3, so 2025 + 1 = 2026 and the result is 20260331;
        ' 2025-02-10 gives 20250331. The + is evaluated before the &.
        Assert.Equal(Date.Today.Year + If(Date.Today.Month > 3, 1, 0) & "0331", rows(rows.Count - 1)("TO_YMD").ToString.Trim)
    End Sub

End Class
