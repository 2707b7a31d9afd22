' Snapshots C15_UNYO and C12_PROGRAM as tab-joined rows, then points WR_SERVER_NAME at the local
' server, adding MSSQL_PORT when it is set. Cleanup writes back only values that differ from the
' snapshot. Each test opens the settings form, waits for its background workers and edits value
' cells through the form's editor. Saves with F5 or reloads with F6 are then compared against
' fresh snapshots. The last two tests check that a scrolled cell gets its editor back and that the
' help link's URL is built from the ini and two fields.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 100 運用設定（C15）：開くと運用設定（C15_UNYO）を一覧に出し、一覧で変えた設定だけを更新（F5）で C15_UNYO に書くこと。
''' 入力可能年月日の自が至より後なら拒むこと。再読み込み（F6）は確かめてから一覧の変更を捨てて C15_UNYO を読み直すこと。
''' 画面は Main と同じく New OperationSettingsForm で作って表示し、セルはエディタを開いて入力する（表示が要る：xvfb-run）。
''' 更新は WebReport の契約を WebReport の DB で確かめるので、その DB のサーバ名（WR_SERVER_NAME）をこのテストの SQL Server の代替に向ける。
''' テストの前の C15_UNYO・C12_PROGRAM の値を覚えておき、後で戻す。
''' </summary>
<Collection("FK01")>
Public Class C15Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Both queries sort fully, so snapshots taken at different times line up row by row.
    ''' </summary>
    Private Shared ReadOnly s_unyoSql As String = "SELECT KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL FROM C15_UNYO ORDER BY KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY"
    Private Shared ReadOnly s_pgSql As String = "SELECT KAISYA_CD, PG_ID, SIYO_KBN FROM C12_PROGRAM ORDER BY KAISYA_CD, PG_ID"
    Private ReadOnly m_unyo As String()
    Private ReadOnly m_pg As String()

    Public Sub New()
        MyBase.New("C15", C_KAI)
        ' Taken before the server name is changed, so Cleanup restores the original value.
        m_unyo = Rows(s_unyoSql)
        m_pg = Rows(s_pgSql)
        Dim port As String = Environment.GetEnvironmentVariable("MSSQL_PORT")
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("UPDATE C15_UNYO SET UNYO_VAL = @srv WHERE KAISYA_CD = @kai AND PG_ID = '' AND TAN_CD = '' AND UNYO_KEY = 'WR_SERVER_NAME'", 0,
                                                  New SqlParameter("@kai", C_KAI), New SqlParameter("@srv", "127.0.0.1" & If(String.IsNullOrEmpty(port), "", "," & port)))))
    End Sub

    Protected Overrides Sub Cleanup()
        '覚えておいた値に戻す（コンストラクタの Cleanup の時点ではまだ無い）
        If m_unyo IsNot Nothing Then
            For Each r As String In m_unyo
                ' The fields come back in SELECT order: company, program, staff, key and value.
                Dim v As String() = r.Split(ChrW(9))
                ' The UNYO_VAL <> @val condition limits the writes to settings that actually
                ' changed.
                FK01.gcnnMain.RunSql("UPDATE C15_UNYO SET UNYO_VAL = @val WHERE KAISYA_CD = @kai AND PG_ID = @pg AND TAN_CD = @tan AND UNYO_KEY = @key AND UNYO_VAL <> @val", 0,
                                     New SqlParameter("@kai", v(0)), New SqlParameter("@pg", v(1)), New SqlParameter("@tan", v(2)), New SqlParameter("@key", v(3)), New SqlParameter("@val", v(4)))
            Next
            For Each r As String In m_pg
                Dim v As String() = r.Split(ChrW(9))
                FK01.gcnnMain.RunSql("UPDATE C12_PROGRAM SET SIYO_KBN = @kbn WHERE KAISYA_CD = @kai AND PG_ID = @pg AND SIYO_KBN <> @kbn", 0,
                                     New SqlParameter("@kai", v(0)), New SqlParameter("@pg", v(1)), New SqlParameter("@kbn", CInt(v(2))))
            Next
        End If
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Function Rows(ByVal PI_Sql As String) As String()
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "T"))
        ' Each row becomes its trimmed values joined by tabs.
        Return ds.Tables("T").Rows.Cast(Of DataRow).Select(Function(r) String.Join(ChrW(9), r.ItemArray.Select(Function(v) CStr(v).Trim))).ToArray
    End Function

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        Dim busy = Function(PI_Name As String) CType(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse busy("bgWorkerKousin") OrElse busy("bgWorkerHyoji")) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>設定 PI_Key の行の値のセルでエディタを開いて PI_Value を入れ、セルへ反映する</summary>
    Private Shared Sub Edit(ByVal f As Form, ByVal PI_Key As String, ByVal PI_Value As Object)
        Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
        ' Column 3 holds the value of each setting.
        Invoke(f, "ShowEditor", RowOf(sh, PI_Key), 3)
        Dim ed As Control = CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control)
        ' A date editor takes its value as a Date; every other editor takes text.
        If TypeOf ed Is Ctl_GcColorDate Then
            DirectCast(ed, Ctl_GcColorDate).Value = CDate(PI_Value)
        Else
            ed.Text = CStr(PI_Value)
        End If
        Invoke(f, "CellUpdateFromEditor")
    End Sub

    Private Shared Function RowOf(ByVal sh As SheetView, ByVal PI_Key As String) As Integer
        ' Settings are found by their key in column 0; First throws if the key is missing.
        Return Enumerable.Range(0, sh.RowCount).First(Function(r) sh.Cells(r, 0).Text = PI_Key)
    End Function

    Private Shared Function Open() As OperationSettingsForm
        Dim f As New OperationSettingsForm()
        Assert.Empty(WithMessages(f, Sub() f.Show(), Sub(t) WaitIdle(f)))
        Return f
    End Function

    <Fact>
    Public Sub Load_ShowsTheSettings_F5WritesOnlyTheChangedOne()
        Dim before As String() = Rows(s_unyoSql)
        Using f As OperationSettingsForm = Open()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Assert.Equal("得意先区分1", sh.Cells(RowOf(sh, "TOKSK_KBN1"), 3).Text)
            ' Column 2 of INP_MAX_YMD shows 20991231, which later makes 2100-01-01 an invalid
            ' lower bound.
            Assert.Equal("20991231", sh.Cells(RowOf(sh, "INP_MAX_YMD"), 2).Text)
            Edit(f, "TOKSK_KBN1", "Ｚ区分")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f)))
        End Using
        Dim after As String() = Rows(s_unyoSql)
        ' Except keeps only new or changed rows. The single result has empty PG_ID and TAN_CD,
        ' which are the two empty fields between the company and the key.
        Assert.Equal({C_KAI & vbTab & vbTab & vbTab & "TOKSK_KBN1" & vbTab & "Ｚ区分"}, after.Except(before).ToArray)
        ' Saving one setting must not change any program's SIYO_KBN.
        Assert.Equal(m_pg, Rows(s_pgSql))
    End Sub

    <Fact>
    Public Sub F5_InputRangeFromAfterTo_IsRefused()
        Dim before As String() = Rows(s_unyoSql)
        Using f As OperationSettingsForm = Open()
            ' 2100-01-01 falls after the 20991231 upper bound, so the range check must refuse the
            ' save.
            Edit(f, "INP_MIN_YMD", New Date(2100, 1, 1))
            Assert.Contains("入力可能年月日の範囲が正しくありません", WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f)))
        End Using
        ' The refused save leaves every setting row unchanged.
        Assert.Equal(before, Rows(s_unyoSql))
    End Sub

    <Fact>
    Public Sub F6_DiscardsTheEditsAndReloads()
        Dim before As String() = Rows(s_unyoSql)
        Using f As OperationSettingsForm = Open()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Edit(f, "TOKSK_KBN1", "Ｚ区分")
            Assert.Equal("Ｚ区分", sh.Cells(RowOf(sh, "TOKSK_KBN1"), 3).Text)
            ' The reload starts only after the confirmation is answered with Yes, and it drops the
            ' unsaved edit.
            Assert.Contains("表示内容を破棄して再読み込みを行います。よろしいですか？", WithMessages(f, Sub() Invoke(f, "SubF6Syori"), Sub(t) WaitIdle(f), DialogResult.Yes))
            Assert.Equal("得意先区分1", sh.Cells(RowOf(sh, "TOKSK_KBN1"), 3).Text)
        End Using
        Assert.Equal(before, Rows(s_unyoSql))
    End Sub

    ''' <summary>値のセルを縦にスクロールして隠し、また出すと、そのセルのエディタが出直す</summary>
    <Fact>
    Public Sub Scroll_CellBackIntoView_GetsItsEditorAgain()
        Using f As OperationSettingsForm = Open()
            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spdMain")
            Invoke(f, "ShowEditor", RowOf(spd.ActiveSheet, "TAX_LAST_LINE_NO"), 3)
            ' Takes the first vertical scrollbar among the grid's child controls.
            Dim bar As VScrollBar = spd.Controls.OfType(Of VScrollBar)().First()
            ' Scrolling to 40 moves the TAX_LAST_LINE_NO row out of view, so its editor must be
            ' hidden.
            bar.Value = 40
            Assert.False(Ctl(Of Control)(f, "txtItiranNum").Visible)
            bar.Value = bar.Minimum
            Assert.True(Ctl(Of Control)(f, "txtItiranNum").Visible)
        End Using
    End Sub

    ''' <summary>FAQ のリンクは、共通 ini の [FAQ] URL にバージョン No とユーザー ID を付けた URL を xdg-open に渡す</summary>
    <Fact>
    Public Sub FaqLink_OpensTheUrlBuiltFromTheIniAndTheFields()
        ' The ini is placed in the test's own directory, so the write below stays local.
        FK01.gstrMyIniFullPath = IO.Path.Combine(m_dir, "FkHanbai.ini")
        Assert.Equal(0, Com05.Com05_IniSet(FK01.gstrMyIniFullPath, "FAQ", "URL", "https://faq.example.jp/miterio"))
        Using f As OperationSettingsForm = Open()
            Ctl(Of Control)(f, "txtFAQ_VerNo").Text = "3.2"
            Ctl(Of Control)(f, "txtFAQ_UserId").Text = "Z U&1"
            ' The space and the & in the user ID are escaped, giving Z%20U%261, and both fields
            ' are appended as the ver and id parameters.
            Assert.Equal({"https://faq.example.jp/miterio?ver=3.2&id=Z%20U%261"},
                         Opened(Sub() Invoke(f, "lblFAQ_Url_LinkClicked", Nothing, New LinkLabelLinkClickedEventArgs(Nothing))))
        End Using
    End Sub
End Class
