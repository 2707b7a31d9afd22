' Screen tests run against the FK01 globals, and this base class swaps those globals for a
' per-test database connection and temp folder, then puts them back. The constructor snapshots
' twelve globals into m_saved and opens a Com01 through a freshly written udl file. It then fills
' in the company, operator, terminal and program ID, optionally loads login and authority through
' the private FK01_LoadLoginInfo, and finally calls the subclass's Cleanup. Dispose runs Cleanup,
' disposes the test connection, restores the snapshot index by index and deletes the folder. The
' shared constructor puts a fake xdg-open first on PATH so Opened can see what the code tried to
' open. The other helpers drive forms by reflection and use a Windows Forms Timer that polls
' Application.OpenForms to record and dismiss dialogs while an action runs.
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit

''' <summary>
''' プログラム（画面）のテストの土台：FK01 のグローバル変数を保存し、一時フォルダに SQL Server の代替
''' （127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）を指す MainDB.udl を書いて Com01 を開き、会社・担当者 9999・端末・
''' プログラム ID を入れて（既定では FK01_Initialize と同じく会社・担当者・このプログラムの権限を読んで）Cleanup を呼ぶ。
''' Dispose は Cleanup のあとグローバル変数を戻し、一時フォルダを消す。画面を動かす共通の手段も置く。
''' </summary>
Public MustInherit Class ProgramTestBase
    Implements IDisposable

    ''' <summary>このテストの一時フォルダ（MainDB.udl・ログ・ini）</summary>
    Protected ReadOnly m_dir As String
    ''' <summary>
    ''' Snapshot of FK01 globals taken before anything is changed; Dispose reads it back by position
    ''' 0 to 11, so a global added here must be added at the same index there.
    ''' </summary>
    Private ReadOnly m_saved As Object()

    ''' <summary>
    ''' 書いたファイル・URL・フォルダを開く xdg-open（Com08.COM08_OpenFile）はテストでは何も開かない：PATH の先頭に、渡されたものを
    ''' 同じフォルダの opened_&lt;呼んだプロセスの ID&gt;.txt に1行書き足すだけの xdg-open を置く（読むのは Opened）
    ''' </summary>
    Shared Sub New()
        ' One bin folder under the temp path is shared by every test class and process; the script
        ' is simply rewritten each time the type initializes.
        Dim bin As String = Path.Combine(Path.GetTempPath(), "MiteRioTests_bin")
        Directory.CreateDirectory(bin)
        ' Lines end in vbLf because sh would choke on CRLF; the script appends its first argument
        ' as one line to opened_$PPID.txt beside itself, and $PPID is the ID of the process that
        ' launched it, which is the test process when that process starts xdg-open directly.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> ""${0%/*}/opened_$PPID.txt""" & vbLf & "exit 0" & vbLf)
        ' WriteAllText does not set the execute bit, and waiting for chmod to exit makes the
        ' script runnable before any test calls into it.
        Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        ' Child processes inherit this environment, so a later xdg-open lookup finds this script
        ' before any installed one.
        Environment.SetEnvironmentVariable("PATH", bin & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>
    ''' PI_Action を実行し、その間に xdg-open（Com08.COM08_OpenFile）へ渡されたものを1回1行で返す
    ''' （xdg-open は待たずに走るので、PI_Count 行になるまで 5 秒まで待つ）
    ''' </summary>
    Protected Shared Function Opened(ByVal PI_Action As Action, Optional ByVal PI_Count As Integer = 1) As String()
        ' The log name uses this process's ID, the same value the script writes as $PPID when this
        ' process started it.
        Dim log As String = Path.Combine(Path.GetTempPath(), "MiteRioTests_bin", "opened_" & Process.GetCurrentProcess().Id & ".txt")
        ' Lines left from an earlier call would be counted toward PI_Count, so the log is removed
        ' first; File.Delete does not throw when the file is absent.
        File.Delete(log)
        PI_Action()
        Dim lines As String() = {}
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Polls every 50 ms until at least PI_Count lines exist or 5 s pass; on timeout whatever
        ' was read is returned, for example one line when PI_Count is 2, or an empty array if
        ' nothing was opened, so callers assert on the result.
        Do While lines.Length < PI_Count AndAlso sw.Elapsed.TotalSeconds < 5
            Threading.Thread.Sleep(50)
            If File.Exists(log) Then lines = File.ReadAllLines(log)
        Loop
        Return lines
    End Function

    ''' <param name="PI_PgId">FK01.gstrPgID（ini は一時フォルダの FkHb_&lt;PI_PgId&gt;.ini）</param>
    ''' <param name="PI_KaiCd">FK01.gstrKaiCd</param>
    ''' <param name="PI_Tanmatu">FK01.gstrTanmatu</param>
    ''' <param name="PI_TanmatuName">FK01.gstrTanmatuName</param>
    ''' <param name="PI_PgNm">FK01.gstrPgNm（Nothing なら入れない）</param>
    ''' <param name="PI_LoadLogin">FK01_LoadLoginInfo で会社・担当者・権限を読むか</param>
    Protected Sub New(ByVal PI_PgId As String, Optional ByVal PI_KaiCd As String = "0001", Optional ByVal PI_Tanmatu As String = "ZT01",
                      Optional ByVal PI_TanmatuName As String = "ZTPC1", Optional ByVal PI_PgNm As String = Nothing,
                      Optional ByVal PI_LoadLogin As Boolean = True)
        ' Taken before any assignment below, so Dispose restores the values the process had before
        ' this test.
        m_saved = New Object() {FK01.gcnnMain, FK01.gstrKaiCd, FK01.gstrInpMan, FK01.gstrTanmatu, FK01.gstrTanmatuName, FK01.gstrPgID,
                                FK01.gstrPgNm, FK01.gstrMyTmpDirNm, FK01.gstrMyPgIniFullPath, FK01.gstrXlsDirNm, FK01.gstrMyIniFullPath,
                                FK01.gstrRegDirNm}
        ' The concrete subclass name plus a GUID gives each test instance its own folder, so runs
        ' never share a udl, logs or ini.
        m_dir = Path.Combine(Path.GetTempPath(), Me.GetType().Name & "_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(m_dir)
        FK01.gcnnMain = OpenMainDb(m_dir)
        FK01.gstrKaiCd = PI_KaiCd
        ' The operator is always 9999 regardless of the parameters.
        FK01.gstrInpMan = "9999"
        FK01.gstrTanmatu = PI_Tanmatu
        FK01.gstrTanmatuName = PI_TanmatuName
        FK01.gstrPgID = PI_PgId
        ' When PI_PgNm is Nothing the previous program name stays in place; Dispose still restores
        ' the saved one.
        If PI_PgNm IsNot Nothing Then FK01.gstrPgNm = PI_PgNm
        ' Program settings go to an ini inside the temp folder, so they vanish when Dispose
        ' deletes it.
        FK01.gstrMyPgIniFullPath = Path.Combine(m_dir, "FkHb_" & PI_PgId & ".ini")
        If PI_LoadLogin Then
            'FK01_Initialize と同じく会社・担当者・このプログラムの権限を読む
            Dim args As Object() = {""}
            ' FK01_LoadLoginInfo is a non-public shared method, so it is reached by reflection
            ' with a single empty-string argument; a nonzero return fails the test here, before
            ' Cleanup runs.
            Assert.Equal(0, CInt(GetType(FK01).GetMethod("FK01_LoadLoginInfo", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)))
        End If
        ' In VB a derived class's field initializers and constructor body run after this base
        ' constructor returns, so the overriding Cleanup called here cannot rely on anything they
        ' set; it does run with the test connection and globals already in place.
        Cleanup()
    End Sub

    ''' <summary>
    ''' PI_Dir に SQL Server の代替（127.0.0.1、MSSQL_PORT があればそのポート）を指す MainDB.udl を書き、それで開いた Com01（ログは PI_Dir）
    ''' </summary>
    Friend Shared Function OpenMainDb(ByVal PI_Dir As String) As Com01
        ' Friend Shared so SharedRulesTests can open the same database without inheriting this
        ' class.
        Dim udl As String = Path.Combine(PI_Dir, "MainDB.udl")
        Dim port As String = Environment.GetEnvironmentVariable("MSSQL_PORT")
        File.WriteAllText(udl, "[oledb]" & vbCrLf &
                          "; Everything after this line is an OLE DB initstring" & vbCrLf &
                          "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=sa;Initial Catalog=MiteRio;Data Source=127.0.0.1" &
                          If(String.IsNullOrEmpty(port), "", "," & port) & vbCrLf, Encoding.Unicode)
        Dim cnn As New Com01
        ' SetConnectionString must return 0 for the udl to be accepted; otherwise the assert fails
        ' before the connection is handed out.
        Assert.Equal(0, cnn.SetConnectionString("", udl))
        ' Points the connection's log output at the test folder, so it is removed with the folder.
        cnn.m_logDir = PI_Dir
        Return cnn
    End Function

    ''' <summary>テストの行を消す（コンストラクタの終わりと Dispose の初めに呼ぶ）</summary>
    Protected MustOverride Sub Cleanup()

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Cleanup runs first, while the test connection is still the global one, so the rows it
        ' deletes are in the test database.
        Cleanup()
        ' The test connection is disposed before the global is overwritten; afterwards no
        ' reference to it would remain.
        FK01.gcnnMain.Dispose()
        FK01.gcnnMain = CType(m_saved(0), Com01)
        FK01.gstrKaiCd = CStr(m_saved(1))
        FK01.gstrInpMan = CStr(m_saved(2))
        FK01.gstrTanmatu = CStr(m_saved(3))
        FK01.gstrTanmatuName = CStr(m_saved(4))
        FK01.gstrPgID = CStr(m_saved(5))
        FK01.gstrPgNm = CStr(m_saved(6))
        FK01.gstrMyTmpDirNm = CStr(m_saved(7))
        FK01.gstrMyPgIniFullPath = CStr(m_saved(8))
        FK01.gstrXlsDirNm = CStr(m_saved(9))
        FK01.gstrMyIniFullPath = CStr(m_saved(10))
        FK01.gstrRegDirNm = CStr(m_saved(11))
        ' Any exception from deleting the folder is swallowed, so a leftover folder cannot fail
        ' the test.
        Try
            Directory.Delete(m_dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>画面のコントロール（デザイナの WithEvents メンバー。メンバーで無ければ名前で探す）</summary>
    Protected Shared Function Ctl(Of T As Control)(ByVal PI_Form As Form, ByVal PI_Name As String) As T
        ' The designer's WithEvents members are VB properties, so a property is tried first; only
        ' without one are child controls searched by name. An unknown name leaves Find empty, and
        ' indexing it throws.
        Dim pi As PropertyInfo = PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If pi IsNot Nothing Then Return CType(pi.GetValue(PI_Form), T)
        Return CType(PI_Form.Controls.Find(PI_Name, True)(0), T)
    End Function

    ''' <summary>画面の処理（キー・F キーの処理など）を呼ぶ</summary>
    Protected Shared Sub Invoke(ByVal PI_Form As Form, ByVal PI_Name As String, ByVal ParamArray PI_Args() As Object)
        ' Only non-public instance methods are looked up; with no arguments Nothing is passed,
        ' which suits a parameterless method.
        PI_Form.GetType().GetMethod(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(PI_Form, If(PI_Args.Length = 0, Nothing, PI_Args))
    End Sub

    ''' <summary>明細（先頭行 PI_FirstRow、既定は1明細目）の項目 PI_Fld のセルでエディタを開き、値を入れてセルへ反映する（画面で入力して Enter と同じ処理）</summary>
    Protected Shared Sub EnterCell(ByVal PI_Form As Form, ByVal PI_Fld As Integer, ByVal PI_Value As Object, Optional ByVal PI_FirstRow As Integer = 0)
        ' m_SpdInfo is the form's private grid layout; the field's Dan is added to PI_FirstRow for
        ' the row and Retu is the column, so with PI_FirstRow 4 and Dan 1 the editor opens on row
        ' 5.
        Dim info As SpdComm2.gtypSpdInfo = CType(PI_Form.GetType().GetField("m_SpdInfo", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), SpdComm2.gtypSpdInfo)
        Invoke(PI_Form, "ShowEditor", PI_FirstRow + info.Fld(PI_Fld).Dan, info.Fld(PI_Fld).Retu, False, False)
        ' m_curEditor is read after ShowEditor, which is expected to have set it to the editor for
        ' that cell.
        Dim ed As Control = CType(PI_Form.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), Control)
        ' A numeric editor takes the value as Decimal; any other editor is cast to the text
        ' editor, so a value of another editor type throws there.
        If TypeOf ed Is Ctl_GcColorNum Then
            DirectCast(ed, Ctl_GcColorNum).Value = CDec(PI_Value)
            DirectCast(ed, Ctl_GcColorNum).Modified = True
        Else
            DirectCast(ed, Ctl_GcColorText).Text = CStr(PI_Value)
            DirectCast(ed, Ctl_GcColorText).Modified = True
        End If
        ' Commits the editor's value to the cell as Enter would, with Nothing as its one argument;
        ' DoEvents then lets any messages it queued run.
        Invoke(PI_Form, "CellUpdateFromEditor", New Object() {Nothing})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' PI_Action を実行して更新の非同期処理（bgwKousin）が終わり、画面が使えるようになってメッセージが出るまで、
    ''' 開いたメッセージボックスの文言を集めて閉じる（PI_Answer があればそれで答える）
    ''' </summary>
    Protected Shared Function WithMessages(ByVal PI_Main As Form, ByVal PI_Action As Action, Optional ByVal PI_Answer As DialogResult = DialogResult.None) As List(Of String)
        Return WithMessages(PI_Main, PI_Action,
            Sub(texts)
                ' The wait ends only when bgwKousin is idle, the main form is enabled again and at
                ' least one message has been collected, or after 30 s; a run that shows no message
                ' therefore always waits the full 30 s.
                Dim bw = CType(PI_Main.GetType().GetProperty("bgwKousin", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(PI_Main), BackgroundWorker)
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                    Application.DoEvents()
                Loop While (bw.IsBusy OrElse Not PI_Main.Enabled OrElse texts.Count = 0) AndAlso sw.Elapsed.TotalSeconds < 30
            End Sub, PI_Answer)
    End Function

    ''' <summary>
    ''' PI_Action を実行して PI_Wait（集めた文言を受け取り、画面の処理が終わるまでメッセージを回す）が戻るまで、
    ''' 開いたメッセージボックスの文言を集めて閉じる（PI_Answer があればそれで答える）
    ''' </summary>
    Protected Shared Function WithMessages(ByVal PI_Main As Form, ByVal PI_Action As Action, ByVal PI_Wait As Action(Of List(Of String)),
                                           Optional ByVal PI_Answer As DialogResult = DialogResult.None) As List(Of String)
        ' The Timer is a Windows Forms timer, so Tick fires only while the UI thread pumps
        ' messages, inside the modal loop of a box PI_Action opens or inside the DoEvents of
        ' PI_Wait.
        Dim texts As New List(Of String)
        ' Closing happens later through BeginInvoke, so a form may still be open on the next tick;
        ' this set keeps it from being read or answered twice.
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    ' OpenForms is copied with ToList because closing forms changes the collection
                    ' during the loop.
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Main OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        '文言はメッセージボックスの文字列のフィールドにある
                        For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                            If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                        Next
                        '確認（はい／いいえ）には PI_Answer で答える（None なら閉じる）
                        If PI_Answer = DialogResult.None Then
                            ' BeginInvoke posts the close to run after this tick returns, rather
                            ' than closing a form from inside the enumeration.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Else
                            Dim box As Form = frm
                            ' Setting DialogResult on a modal form ends its modal loop with that
                            ' answer; box is a separate copy captured by the lambda.
                            frm.BeginInvoke(New Action(Sub() box.DialogResult = PI_Answer))
                        End If
                    Next
                End Sub
            t.Start()
            PI_Action()
            ' The timer stays alive until PI_Wait returns; leaving Using disposes it, so dialogs
            ' that open afterwards are not handled.
            PI_Wait(texts)
        End Using
        Return texts
    End Function

    ''' <summary>
    ''' PI_Action の間に開いたメッセージの文言を集めて閉じ、プレビューは Excel に書き出して閉じ（文言の代わりに「(preview)」）、
    ''' 保存先のダイアログは示されたファイル名（一時フォルダの帳票名）のまま「保存」する
    ''' </summary>
    Protected Shared Function WithMessagesAndPreviews(ByVal PI_Form As Form, ByVal PI_Action As Action) As List(Of String)
        ' With no wait step, only forms that appear while PI_Action is still running, and pumping
        ' messages, are handled.
        Dim msgs As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Form OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        ' A file dialog is recognized by its "Save" button and its type name under
                        ' System.Windows.Forms.CommonDialog; it is clicked with the suggested name
                        ' and recorded nowhere.
                        Dim save As Button = frm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Save")
                        If save IsNot Nothing AndAlso frm.GetType().FullName.StartsWith("System.Windows.Forms.CommonDialog") Then
                            frm.BeginInvoke(New Action(AddressOf save.PerformClick))
                            Continue For
                        End If
                        ' A preview is written to Excel before it is closed below, and "(preview)"
                        ' stands in its place in the list.
                        If TypeOf frm Is FRM_COM01_Preview Then
                            msgs.Add("(preview)")
                            CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                        Else
                            ' Message boxes expose their text in the private msgbox_text field;
                            ' any other form is recorded by its title.
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                        End If
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            PI_Action()
        End Using
        Return msgs
    End Function

    ''' <summary>
    ''' スリップ画面がマスタを待たずに開いたあと（KickMstExe_NoWait が画面をロックして bgwKick_NoWait を始めたところ）と同じにして、
    ''' 開いたプログラム PI_PgId がこの端末の C14_ACTIVE_PG に窓を登録した状態で待ちを走らせ、画面が使えるようになるまでの
    ''' メッセージボックスの文言を返す（10 秒で打ち切り）
    ''' </summary>
    Protected Shared Function KickNoWait(ByVal PI_Form As Form, ByVal PI_PgId As String) As List(Of String)
        ' Registers window handle 1 for the program on this terminal and company so the waiting
        ' code finds it active; nothing in this helper deletes the row.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO C14_ACTIVE_PG (HWND, PG_ID, TANID, KAISYA_CD) VALUES (1, @pg, @tan, @kai)", 0,
            New Data.SqlClient.SqlParameter("@pg", PI_PgId), New Data.SqlClient.SqlParameter("@tan", FK01.gstrTanmatu),
            New Data.SqlClient.SqlParameter("@kai", FK01.gstrKaiCd))))
        Dim fi As FieldInfo = PI_Form.GetType().GetField("m_BgKick_NoWait", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' m_BgKick_NoWait is a structure, and GetValue returns a boxed copy; holding the box as
        ' ValueType lets the two SetValue calls change that same box, which is then written back
        ' to the form.
        Dim kick As ValueType = CType(fi.GetValue(PI_Form), ValueType)   '箱のまま書き換える（Object の変数は写しになる）
        Dim taskType As FieldInfo = kick.GetType().GetField("TaskType")
        ' Enum.Parse by name sets TaskType without referring to the enum type directly.
        taskType.SetValue(kick, [Enum].Parse(taskType.FieldType, "Mst_NoWait"))
        kick.GetType().GetField("TargetPgId").SetValue(kick, PI_PgId)
        fi.SetValue(PI_Form, kick)
        Dim bw = CType(PI_Form.GetType().GetProperty("bgwKick_NoWait", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(PI_Form), BackgroundWorker)
        Return WithMessages(PI_Form,
            Sub()
                ' Disabling the form mimics the lock set before the worker starts; the wait below
                ' ends once the worker finishes and the form is enabled again, or after 10 s.
                PI_Form.Enabled = False
                bw.RunWorkerAsync()
            End Sub,
            Sub(texts)
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop While (bw.IsBusy OrElse Not PI_Form.Enabled) AndAlso sw.Elapsed.TotalSeconds < 10
                ' One more pump so messages posted as the worker finished are processed before the
                ' list is returned.
                Application.DoEvents()
            End Sub)
    End Function

    ''' <summary>PI_Action の間に開いた入力欄（条件名）には PI_Text を入れて OK、メッセージボックスには「はい」で答え、文言を集める</summary>
    Protected Shared Function Answer(ByVal PI_Forms As Form(), ByVal PI_Text As String, ByVal PI_Action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        ' Every form in PI_Forms is skipped, so several open screens can be
                        ' excluded at once.
                        If PI_Forms.Contains(frm) OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                            If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                        Next
                        Dim box As Form = frm
                        ' Only the dialog's top-level controls are searched; a dialog with a
                        ' TextBox gets PI_Text and OK, any other gets Yes.
                        Dim tb As TextBox = box.Controls.OfType(Of TextBox).FirstOrDefault()
                        box.BeginInvoke(New Action(
                            Sub()
                                If tb IsNot Nothing Then
                                    tb.Text = PI_Text
                                    box.DialogResult = DialogResult.OK
                                Else
                                    box.DialogResult = DialogResult.Yes
                                End If
                            End Sub))
                    Next
                End Sub
            t.Start()
            PI_Action()
        End Using
        Return texts
    End Function

End Class
