' Seeds slip classes Z61 and Z62 for company 0001 in the constructor, then opens the class list
' and waits for its background load. Cells are edited through the form's own editor methods, and
' F5 saves the changes. Names reads the Z6 rows back as CD:NM:RM:BNR strings, so the database
' result is compared as a whole. The second test checks that a new row whose code already exists
' is refused and that the table stays unchanged.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 082 伝区登録（C06）：開くと伝区（C06_DENKU）を一覧に出し、一覧で名称を変えた行・削除に印を付けた行・最終行に入れた新しい伝区を
''' 更新（F5）で C06_DENKU に書くこと。登録済みのコードを新しい行に入れると拒むこと。
''' 画面は Main と同じく New FRM_C06_001 で作って表示し、セルはエディタを開いて入力する（表示が要る：xvfb-run）。
''' 会社 0001 に伝区 Z61・Z62 を作り、Z63 とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class C06Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("C06", C_KAI)
        For Each cd As String In {"Z61", "Z62"}
            ' Each insert must report 0 so every test starts with both rows present.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DEN_BNR_CD, DENKU_NM, DENKU_RM, GYOMU_FL, SIYO_KBN, CNTER, INPMAN, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @cd, '5', @nm, @nm, 1, 1, 0, '9999', GETDATE(), GETDATE())", 0,
                New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", cd), New SqlParameter("@nm", "伝区" & cd))))
        Next
    End Sub

    Protected Overrides Sub Cleanup()
        ' Z63 is listed because the first test creates it.
        FK01.gcnnMain.RunSql("DELETE FROM C06_DENKU WHERE KAISYA_CD = @kai AND DENKU_CD IN ('Z61', 'Z62', 'Z63')", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' Reads the nonpublic BackgroundWorker properties by name; a renamed property makes this
        ' throw.
        Dim busy = Function(PI_Name As String) CType(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            ' Pumping before and after the sleep lets worker completion callbacks reach the UI
            ' thread. The loop ends when the form is enabled and both workers are idle, or after
            ' 30 seconds without failing, which leaves later asserts to catch a hang.
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse busy("bgWorkerKousin") OrElse busy("bgWorkerHyoji")) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>セルのエディタを開いて PI_Text を入れ、セルへ反映する</summary>
    Private Shared Sub Edit(ByVal f As Form, ByVal PI_Row As Integer, ByVal PI_Col As FRM_C06_001.enmCol, ByVal PI_Text As String)
        ' The editor must be open before m_curEditor holds it; CellUpdateFromEditor then copies
        ' its text into the cell.
        Invoke(f, "ShowEditor", PI_Row, CInt(PI_Col))
        CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control).Text = PI_Text
        Invoke(f, "CellUpdateFromEditor")
    End Sub

    Private Shared Function RowOf(ByVal sh As SheetView, ByVal PI_Cd As String) As Integer
        ' First throws if no row in the code column holds PI_Cd.
        Return Enumerable.Range(0, sh.RowCount).First(Function(r) sh.Cells(r, FRM_C06_001.enmCol.Cd).Text = PI_Cd)
    End Function

    Private Shared Function Names() As String()
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT DENKU_CD, DENKU_NM, DENKU_RM, DEN_BNR_CD FROM C06_DENKU WHERE KAISYA_CD = @kai AND DENKU_CD LIKE 'Z6%' ORDER BY DENKU_CD", ds, "C06", New SqlParameter("@kai", C_KAI))
        ' Values are trimmed and joined with colons in SELECT order: code, name, abbreviation,
        ' category.
        Return ds.Tables("C06").Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray.Select(Function(v) CStr(v).Trim))).ToArray
    End Function

    <Fact>
    Public Sub Load_ListsTheCategories_F5WritesChangeDeleteAndNewRow()
        Using f As New FRM_C06_001()
            Assert.Empty(WithMessages(f, Sub() f.Show(), Sub(t) WaitIdle(f)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Assert.Equal("伝区Z61", sh.Cells(RowOf(sh, "Z61"), FRM_C06_001.enmCol.Nm).Text)
            Assert.Equal("5", sh.Cells(RowOf(sh, "Z62"), FRM_C06_001.enmCol.DenBnrCd).Text)
            '名称の変更（略名は元のまま）・削除の印・最終行に新しい伝区（略名は名称から）
            Edit(f, RowOf(sh, "Z61"), FRM_C06_001.enmCol.Nm, "変更後")
            Dim del As Integer = RowOf(sh, "Z62")
            sh.Cells(del, FRM_C06_001.enmCol.DelBtn).Value = True
            ' Setting the checkbox value alone is not treated as a click, so the form's button
            ' handler is invoked directly for that row and column.
            Invoke(f, "spdMaster_ButtonClicked", f, New EditorNotifyEventArgs(Nothing, Nothing, del, FRM_C06_001.enmCol.DelBtn))
            ' The final row is the blank entry row used for a new code.
            Dim last As Integer = sh.RowCount - 1
            Edit(f, last, FRM_C06_001.enmCol.Cd, "Z63")
            Edit(f, last, FRM_C06_001.enmCol.Nm, "新伝区")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f)))
        End Using
        ' Z61's name changed while its abbreviation stayed, Z62 is gone, and Z63 took its
        ' abbreviation from its name.
        Assert.Equal({"Z61:変更後:伝区Z61:5", "Z63:新伝区:新伝区:5"}, Names())
    End Sub

    <Fact>
    Public Sub F5_NewRowWithARegisteredCode_IsRefused()
        Using f As New FRM_C06_001()
            Assert.Empty(WithMessages(f, Sub() f.Show(), Sub(t) WaitIdle(f)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Dim last As Integer = sh.RowCount - 1
            Edit(f, last, FRM_C06_001.enmCol.Cd, "Z61")
            Edit(f, last, FRM_C06_001.enmCol.Nm, "重複")
            ' The texts are joined with | so that Contains searches every dialog for the
            ' duplicate-code message.
            Assert.Contains("指定されたｺｰﾄﾞは既に登録されています。", String.Join("|", WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f))))
        End Using
        ' The refused save leaves both seeded rows exactly as they were inserted.
        Assert.Equal({"Z61:伝区Z61:伝区Z61:5", "Z62:伝区Z62:伝区Z62:5"}, Names())
    End Sub
End Class
