' Checks that two screens accept input again after code that disables them or hides a lookup
' screen. The code under test blocks until its forms go away, so each test uses a Windows Forms
' timer to inspect and close forms from inside the running message loop. WindowTakesInput is the
' probe for the native window's enabled state, and both tests use it after checking the managed
' Enabled flag. Cleanup removes operation-log and active-program rows written for company 0001
' under user IDs starting with ZT.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 画面が入力を受けること：Load で使用不可にして一覧を読んだ画面（002 M65）、閉じずに隠れる参照画面
''' （047 LU54 の受注No参照）のあと、画面とそのウィンドウが使用可に戻ること。ウィンドウが入力を受けるかは
''' 表示系（Mono の XplatUI、Windows には無い）の IsEnabled で見る。表示が要る：xvfb-run。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999。
''' </summary>
<Collection("FK01")>
Public Class FormInputTests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M65", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' A table name cannot be a SQL parameter, so it is concatenated from the fixed array
            ' while the company code is bound as @kai.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>PI_Form のウィンドウが入力を受けるか（表示系が Windows のものなら Enabled のとおり）</summary>
    Private Shared Function WindowTakesInput(ByVal PI_Form As Form) As Boolean
        Dim xplat As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        ' When the type lookup returns Nothing, the form's managed Enabled flag is the only
        ' answer, so it is returned instead of the native state.
        If xplat Is Nothing Then Return PI_Form.Enabled
        ' IsEnabled is a non-public shared method that takes the window handle; reading Handle
        ' creates the handle if the form has none yet.
        Return CBool(xplat.GetMethod("IsEnabled", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, New Object() {PI_Form.Handle}))
    End Function

    <Fact>
    Public Sub M65_DisabledInLoad_WindowTakesInputOnceLoaded()
        Dim f As New FRM_M65_001()
        Dim loaded As Boolean = False
        Dim takesInput As Boolean = False
        ' The stopwatch bounds the wait: after 30 seconds the tick ends the run anyway, so a
        ' screen that never re-enables fails the asserts instead of hanging Application.Run.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick,
                Sub()
                    ' The background worker is read by reflection on every tick; the form counts
                    ' as loaded only when it is enabled and the worker is idle, so an Enabled flag
                    ' that flips back before the list is read does not end the wait early.
                    Dim bw = CType(f.GetType().GetProperty("bgWorkerHyoji", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
                    If (f.Enabled AndAlso Not bw.IsBusy) OrElse sw.Elapsed.TotalSeconds > 30 Then
                        t.Stop()
                        ' Both values are captured before Close, because Close ends
                        ' Application.Run and the asserts run only after it returns.
                        loaded = f.Enabled
                        takesInput = WindowTakesInput(f)
                        f.Close()
                    End If
                End Sub
            t.Start()
            'Main と同じく Application.Run で表示する（Load で使用不可にし、一覧を読み終えて使用可に戻す）
            Application.Run(f)
        End Using
        ' loaded is false only when the 30-second limit ran out with the form still disabled.
        Assert.True(loaded)
        Assert.True(takesInput)
    End Sub

    <Fact>
    Public Sub LU54_JyuNoLookupCancelled_ScreenTakesInputAgain()
        FK01.gstrPgID = "LU54"
        Using f As New FRM_LU54_001()
            f.Show()
            Application.DoEvents()
            ' With the order radio button checked, F4 on the number box is expected to open
            ' FRM_FK03_JYU, the form the timer waits for.
            Ctl(Of Ctl_ColorRadio)(f, "radJyu").Checked = True
            Dim txt As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNoFr")
            Dim shown As Boolean = False
            Dim boxes As New List(Of String)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        ' The loop runs over a copy of OpenForms, so forms can be hidden or closed
                        ' during the pass without breaking the enumeration.
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Any other visible form with a private msgbox_text field is treated
                            ' as a message box; the lookup screen is tested first, so it is
                            ' cancelled and never recorded.
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            If TypeOf frm Is FRM_FK03_JYU AndAlso frm.Visible Then
                                shown = True
                                'キャンセル：参照画面は閉じずに隠れる
                                Ctl(Of Button)(frm, "btnCancel").PerformClick()
                            ElseIf fi IsNot Nothing AndAlso frm.Visible Then
                                'ほかのメッセージボックス（エラーなど）は文言を残して閉じる：待ち続けずにテストを落とす
                                boxes.Add(CStr(fi.GetValue(frm)))
                                ' Close is posted with BeginInvoke, so it runs after this pass
                                ' over the copied list has finished.
                                frm.BeginInvoke(New Action(AddressOf frm.Close))
                            End If
                        Next
                    End Sub
                t.Start()
                '受注No（自）で F4：参照画面を開く
                Invoke(f, "txtDenNo_KeyDown", txt, New KeyEventArgs(Keys.F4))
            End Using
            ' This is checked first, so an unexpected message box fails the test with its own text
            ' rather than with a bare false on shown.
            Assert.True(boxes.Count = 0, String.Join(" | ", boxes))
            ' No events are pumped between the F4 call and this line, so shown can only be true if
            ' the timer fired while that handler was still running.
            Assert.True(shown)
            Assert.True(f.Enabled)
            ' The native window state must be back on as well as the form's Enabled flag.
            Assert.True(WindowTakesInput(f))
            FK03Jyu.EndSansyo()
            f.Close()
        End Using
    End Sub

End Class
