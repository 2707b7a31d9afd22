' Drives the collection method form through its private F7 and F6 handlers once startup loading
' has finished. F7 must place the first item's numeric editor at 1 with no ShowEditor error. Going
' back with F6 must leave the form disabled until the list reload completes.
Option Explicit On

Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 051 回収方法登録（M23）：一覧から新規（F7）に入ると、最初の段（回収加算月）にエディタが出て、エラーは出ないこと。
''' 新しい行の数値の列はコードで整数を入れるが、セルの型（通貨）の値として読まれ、数値エディタ（GcNumber）に渡る。
''' </summary>
<Collection("FK01")>
Public Class M23Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("M23", "0001")
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", "0001"))
        Next
    End Sub

    <Fact>
    Public Sub F7_NewEntry_ShowsTheMonthEditorWithoutError()
        Using f As New CollectionMethodForm()
            ' Showing the form inside WithMessages also captures any message box raised while it
            ' loads.
            Dim msgs As List(Of String) = WithMessages(f,
                Sub()
                    f.Show()
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    ' Startup loading keeps the form disabled, so F7 waits until it is enabled or
                    ' 20 seconds pass.
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop While Not f.Enabled AndAlso sw.Elapsed.TotalSeconds < 20
                    Invoke(f, "SubF7Syori")
                End Sub,
                Sub(texts)
                    ' A fixed pump of 25 rounds of 20 ms lets message boxes from entering the
                    ' editor appear.
                    For i As Integer = 1 To 25
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Next
                End Sub)
            ' Only messages mentioning ShowEditor fail the test; Nothing entries are skipped.
            Assert.Empty(msgs.Where(Function(s) s IsNot Nothing AndAlso s.Contains("ShowEditor")))
            Dim num As GrapeCity.Win.Editors.GcNumber = Ctl(Of GrapeCity.Win.Editors.GcNumber)(f, "txtItiranNum")
            ' The new line's month column must reach the numeric editor as 1.
            Assert.Equal(1D, num.Value)
        End Using
    End Sub

    <Fact>
    Public Sub F6_BackToList_KeepsTheFormDisabledWhileTheListReloads()
        Using f As New CollectionMethodForm()
            Dim enabledAfterF6 As Boolean = True
            WithMessages(f,
                Sub()
                    f.Show()
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop While Not f.Enabled AndAlso sw.Elapsed.TotalSeconds < 20
                    Invoke(f, "SubF7Syori")
                    ' F6 runs right after F7, and Enabled is read before any pumping, so it
                    ' reflects the state while the reload is still pending.
                    Invoke(f, "SubF6Syori")
                    enabledAfterF6 = f.Enabled
                End Sub,
                Sub(texts)
                    ' Yes answers the confirmation, then messages are pumped until the form is
                    ' re-enabled or 20 seconds pass.
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop While Not f.Enabled AndAlso sw.Elapsed.TotalSeconds < 20
                End Sub, DialogResult.Yes)
            Assert.False(enabledAfterF6)
            Assert.True(f.Enabled)
        End Using
    End Sub
End Class
