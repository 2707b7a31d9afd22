' Tests the menu executable's shared modules and dialogs against the database. Functions of
' MDL_Main are reached by reflection through CallMain, and results are read through Scalar, which
' always binds @tan to the test user. Dialog-driven facts press a button inside WithDialogs, whose
' timer hands each newly shown window to a callback. AnswerNo uses it to gather every string field
' of each dialog and answer No. The maintenance-password facts first store the test password in
' C15_UNYO. Cleanup writes the base-data value back and removes the test user, terminal, programs
' and company.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' 074 メインメニュー（FkHanbai.exe）：プログラム一覧（MDL_Main.ReadC12_PROGRAM と担当者権限 M30_KENGEN）、
''' 起動の登録と同時稼動制御（C13_KINSI_PG、起動PG C14_ACTIVE_PG、MDL_Main.ReadPgHandle）、
''' ログイン画面 frmKaisyaSet のパスワード確認（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の基本データ
''' （会社 0001、担当者 9999）が前提。テストの担当者・端末は ZT63、プログラムは ZT で始まる ID で作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class MenuTests
    Inherits ProgramTestBase

    Private Const C_TAN As String = "ZT63"
    ''' <summary>
    ''' Password stored for the test user and, through SetHosyuPassword, as the maintenance
    ''' password.
    ''' </summary>
    Private Const C_PASS As String = "zt63pw"

    Public Sub New()
        MyBase.New("Menu", "0001", C_TAN, "ZTPC63", PI_LoadLogin:=False)
        ' Registry-style files and the ini go to the test directory, where the login fact reads
        ' FkHanbai.ini back.
        FK01.gstrRegDirNm = m_dir
        FK01.gstrMyIniFullPath = Path.Combine(m_dir, "FkHanbai.ini")
    End Sub

    Protected Overrides Sub Cleanup()
        Dim tan As New SqlParameter("@tan", C_TAN)
        With FK01.gcnnMain
            ' Rolling back first keeps the deletes out of any transaction still pending on the
            ' shared connection.
            .RollBack()
            ' This parameter object is used only once, and each later statement creates its own,
            ' because a SqlParameter cannot belong to two commands' parameter collections.
            .RunSql("DELETE FROM M30_KENGEN WHERE TAN_CD = @tan", 0, tan)
            .RunSql("DELETE FROM M29_TANTO WHERE TAN_CD = @tan", 0, New SqlParameter("@tan", C_TAN))
            .RunSql("DELETE FROM C01_TANMATU WHERE RISID = @tan", 0, New SqlParameter("@tan", C_TAN))
            .RunSql("DELETE FROM C14_ACTIVE_PG WHERE TANID = @tan", 0, New SqlParameter("@tan", C_TAN))
            .RunSql("DELETE FROM C16_OPERATION_LOG WHERE TANID = @tan", 0, New SqlParameter("@tan", C_TAN))
            .RunSql("DELETE FROM C13_KINSI_PG WHERE PG_ID LIKE 'ZT%'")
            .RunSql("DELETE FROM M02_KAISYA WHERE KAISYA_CD = '0063'")
            ' Restores the maintenance password to the base-data value. The password facts type
            ' that value in and expect it to be refused.
            .RunSql("UPDATE C15_UNYO SET UNYO_VAL = '@MAGIC@' WHERE KAISYA_CD = '' AND PG_ID = 'Menu' AND UNYO_KEY = 'HOSYU_PASSWORD'")
        End With
    End Sub

    ''' <summary>メニューのモジュール MDL_Main（FkHanbai.exe の中、Friend）の関数を呼ぶ</summary>
    Private Shared Function CallMain(ByVal PI_Name As String, ByVal PI_Args As Object()) As Integer
        ' Passing True makes a missing module type throw at once.
        Dim mdl As Type = GetType(frmKaisyaSet).Assembly.GetType("MiteRio.MDL_Main", True)
        ' Only public static functions are found, and the result must convert to Integer.
        Return CInt(mdl.GetMethod(PI_Name, BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, PI_Args))
    End Function

    Private Shared Function Scalar(ByVal PI_Sql As String) As Object
        Dim ds As New DataSet
        ' A negative result from ExecuteAdapter fails the test. @tan is always bound, whether or
        ' not the SQL uses it.
        Assert.True(FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "", New SqlParameter("@tan", C_TAN)) >= 0)
        ' Returns Nothing when the query gives no row, otherwise the first column of the first
        ' row.
        Return If(ds.Tables(0).Rows.Count = 0, Nothing, ds.Tables(0).Rows(0)(0))
    End Function

    <Fact>
    Public Sub ReadC12Program_ListsTheCompanysPrograms_WithTheLoginUsersRights()
        ' The same one-element argument array is passed to ReadC12_PROGRAM on both calls.
        Dim args As Object() = {""}
        '9999：この会社の使用中の全プログラム、担当者個別の権限は無い（-1）
        Assert.Equal(0, CallMain("ReadC12_PROGRAM", args))
        Dim tbl As DataTable = MDL_Menu_001.m_dsPg.Tables(0)
        ' The list must hold exactly the company's programs in use.
        Assert.Equal(CInt(Scalar("SELECT COUNT(*) FROM C12_PROGRAM WHERE KAISYA_CD = '0001' AND SIYO_KBN = 1")), tbl.Rows.Count)
        ' Rows.Find looks rows up by the table's primary key, here the program ID.
        Assert.Equal(-1, CInt(tbl.Rows.Find("D11")("KYOKA_KBN_Login")))

        '個別の権限がある担当者：その行の区分、行の無いプログラムは 0（使えない）
        FK01.gcnnMain.RunSql("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN, CNTER) VALUES " &
                             "('0001', @tan, 'D11', 511, 0), ('0001', @tan, 'D06', 0, 0)", 0, New SqlParameter("@tan", C_TAN))
        ' Switching the login user to ZT63 makes the second read use the rights just inserted: 511
        ' for D11 and 0 for D06.
        FK01.gstrInpMan = C_TAN
        Assert.Equal(0, CallMain("ReadC12_PROGRAM", args))
        tbl = MDL_Menu_001.m_dsPg.Tables(0)
        ' 511 counts as usable; 0 does not.
        Assert.True(FK01.FK01_Kengen_CanUse(CInt(tbl.Rows.Find("D11")("KYOKA_KBN_Login"))))
        Assert.False(FK01.FK01_Kengen_CanUse(CInt(tbl.Rows.Find("D06")("KYOKA_KBN_Login"))))
        ' M29 has no rights row for ZT63, so it reads as 0, like an explicit refusal.
        Assert.Equal(0, CInt(tbl.Rows.Find("M29")("KYOKA_KBN_Login")))
    End Sub

    <Fact>
    Public Sub Entry_RefusesAConflictingProgramShownHere_ReadPgHandleWaitsForTheWindow()
        '同時稼動制御：ZTB の禁止プログラムに ZTA（ZTA 側から見ても禁止）
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO C13_KINSI_PG (KAISYA_CD, PG_ID, KINSI_PGID, CNTER) VALUES ('0001', 'ZTB', 'ZTA', 0)"))
        ' Output arguments filled by FK01_FncEntry_PGID.
        Dim tanId As String = "", pgNm As String = "", msg As String = ""
        Dim disp As Boolean

        'ZTA を起動：登録され、画面のハンドルが書かれるまで ReadPgHandle は 15、書かれたら 0
        Assert.Equal(0, FK01.FK01_FncEntry_PGID("ZTA", tanId, pgNm, msg, disp))
        ' 15 is returned while ZTA is registered but no window handle has been written yet.
        Assert.Equal(15, CallMain("ReadPgHandle", New Object() {"ZTA", ""}))
        ' Any nonzero handle marks the window as shown.
        Assert.Equal(0, FK01.FK01_UpdateActivePG("ZTA", New IntPtr(6363), msg))
        Assert.Equal(0, CallMain("ReadPgHandle", New Object() {"ZTA", ""}))

        'ZTB はこの端末で表示中の ZTA と同時に動かせない
        Assert.Equal(1, FK01.FK01_FncEntry_PGID("ZTB", tanId, pgNm, msg, disp))
        ' The conflicting entry reports the user running ZTA, which is this test's own terminal,
        ' and sets the display flag.
        Assert.Equal(C_TAN, tanId)
        Assert.True(disp)

        'ZTA が終われば起動できる
        Assert.Equal(0, FK01.FK01_FncClear_PGID("ZTA", msg))
        ' Once ZTA is cleared, ZTB registers with 0.
        Assert.Equal(0, FK01.FK01_FncEntry_PGID("ZTB", tanId, pgNm, msg, disp))
    End Sub

    <Fact>
    Public Sub Login_RefusesAWrongPassword_ThenLogsInUpdatingTheTerminalAndTheIni()
        ' Copies user 9999's row as ZT63 with the test password, so the login dialog has a user to
        ' check.
        FK01.gcnnMain.RunSql("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_RM, BUKA_CD, TAN_NM, SIYO_KBN, GAZO_FILE_NM, MAIL, ALPHA_NM, MAIL_ACCOUNT, MAIL_PASS, PASS, CNTER) " &
                             "SELECT KAISYA_CD, @tan, N'テスト', BUKA_CD, N'テスト担当', SIYO_KBN, GAZO_FILE_NM, MAIL, ALPHA_NM, MAIL_ACCOUNT, MAIL_PASS, @pass, 0 " &
                             "FROM M29_TANTO WHERE KAISYA_CD = '0001' AND TAN_CD = '9999'", 0,
                             New SqlParameter("@tan", C_TAN), New SqlParameter("@pass", C_PASS))
        ' Terminal row for ZT63 with single spaces in most columns, so a changed INPMAN after
        ' login is visible.
        FK01.gcnnMain.RunSql("INSERT INTO C01_TANMATU (RISID, LICENSE_KEY, KAISYA_CD, PG_ID, PG_NM, YUKO_LIMIT_YMD, ACTKBN, KETDAY, NETBIOS, TANID, SELF_USER_ID, INPMAN, TRK_YMD, MNT_YMD) " &
                             "VALUES (@tan, '', ' ', ' ', ' ', '99991231', 0, ' ', ' ', ' ', '', ' ', GETDATE(), GETDATE())", 0, New SqlParameter("@tan", C_TAN))
        'Main と同じく：前回の会社・担当者を初期値に、会社・担当者はログインで決まる
        MDL_Menu_001.gusrRegInfo.KaiCd = "0001"
        MDL_Menu_001.gusrRegInfo.InpMan = C_TAN
        ' Cleared so that the asserts after the dialog show values set by the login itself.
        FK01.gstrKaiCd = ""
        FK01.gstrInpMan = ""

        Dim messages As Integer = 0
        Using f As New frmKaisyaSet
            f.Show()
            Application.DoEvents()
            Dim pass As Control = f.Controls.Find("txtPassword", True)(0)
            Dim ok As Button = CType(f.Controls.Find("btnOK", True)(0), Button)

            pass.Text = "wrong"
            ' Every dialog shown during the failed click is counted and closed, and exactly one is
            ' expected.
            WithDialogs(f, AddressOf ok.PerformClick, Function(dlg)
                                                          messages += 1
                                                          dlg.BeginInvoke(New Action(AddressOf dlg.Close))
                                                          Return True
                                                      End Function)
            Assert.Equal(1, messages)
            ' A wrong password leaves the form without an OK result.
            Assert.NotEqual(DialogResult.OK, f.DialogResult)
            ' A failed login does not touch the terminal row.
            Assert.Equal(" ", CStr(Scalar("SELECT INPMAN FROM C01_TANMATU WHERE RISID = @tan")))

            pass.Text = C_PASS
            ' Pressed without a dialog handler, and the result must be OK.
            ok.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using

        Assert.Equal(C_TAN, FK01.gstrInpMan)
        ' A successful login writes the company and user into the terminal row and the ini.
        Assert.Equal("0001", CStr(Scalar("SELECT KAISYA_CD FROM C01_TANMATU WHERE RISID = @tan")))
        Assert.Equal(C_TAN, CStr(Scalar("SELECT INPMAN FROM C01_TANMATU WHERE RISID = @tan")))
        Dim ini As String = File.ReadAllText(FK01.gstrMyIniFullPath)
        Assert.Contains("CODE=0001", ini)
        Assert.Contains("TANTO=" & C_TAN, ini)
    End Sub

    ''' <summary>保守用パスワード（運用情報）をテストの値にする（基本データの値は Cleanup で戻す）</summary>
    Private Shared Sub SetHosyuPassword()
        FK01.gcnnMain.RunSql("UPDATE C15_UNYO SET UNYO_VAL = @pass WHERE KAISYA_CD = '' AND PG_ID = 'Menu' AND UNYO_KEY = 'HOSYU_PASSWORD'", 0, New SqlParameter("@pass", C_PASS))
    End Sub

    ''' <summary>PI_Action の間に出たメッセージの文を集め、どれにも「いいえ」で答える</summary>
    Private Shared Function AnswerNo(ByVal PI_Main As Form, ByVal PI_Action As Action) As String
        Dim texts As New List(Of String)
        WithDialogs(PI_Main, PI_Action, Function(dlg)
                                            ' Every String field of each dialog is collected, so
                                            ' the message text is included whichever field holds
                                            ' it.
                                            For Each fi As FieldInfo In dlg.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                                                If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(dlg)))
                                            Next
                                            ' DialogResult is set through BeginInvoke so the modal
                                            ' dialog closes after the timer handler returns. No
                                            ' answers any question the dialog asks.
                                            dlg.BeginInvoke(New Action(Sub() dlg.DialogResult = DialogResult.No))
                                            Return True
                                        End Function)
        ' Texts from all dialogs are joined with line feeds, so one Contains check covers all of
        ' them.
        Return String.Join(vbLf, texts)
    End Function

    <Fact>
    Public Sub DelKaisya_TakesTheStoredMaintenancePasswordOnly()
        ' Company 0063 is copied from 0001 with ZT63 as its name and short name, which gives the
        ' combo the entry 0063:ZT63.
        FK01.gcnnMain.RunSql("INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RM, KAISYA_KM, POST_NO, ADR1, ADR2, TELNO, FAXNO, MAIL, URL, KOZA_CD, TAXINVOICE_NO, CNTER) " &
                             "SELECT '0063', @tan, @tan, KAISYA_KM, POST_NO, ADR1, ADR2, TELNO, FAXNO, MAIL, URL, KOZA_CD, TAXINVOICE_NO, 0 FROM M02_KAISYA WHERE KAISYA_CD = '0001'", 0, New SqlParameter("@tan", C_TAN))
        SetHosyuPassword()
        Using f As New frmDelKaisyaData
            f.Show()
            Ctl(Of Control)(f, "cboDelKaisya").Text = "0063:" & C_TAN
            ' The base-data password value is typed while the stored password is the test one, so
            ' the dialog must refuse it.
            Ctl(Of Control)(f, "txtPassword").Text = "@MAGIC@"
            Assert.Contains("パスワードが違います", AnswerNo(f, Sub() Ctl(Of Button)(f, "btnOK").PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub AutoUpdate_TakesTheStoredMaintenancePasswordOnly()
        SetHosyuPassword()
        Using f As New frmAutoUpdate
            f.Show()
            ' The auto-update dialog gets the same check: the value Cleanup restores is refused
            ' once the stored password has changed.
            Ctl(Of Control)(f, "txtPassword").Text = "@MAGIC@"
            Assert.Contains("パスワードが違います", AnswerNo(f, Sub() Ctl(Of Button)(f, "btnOK").PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub KobetuClear_TakesTheStoredMaintenancePasswordOnly()
        ' An active-program row for ZT63 and ZTA, which the individual clear should remove.
        FK01.gcnnMain.RunSql("INSERT INTO C14_ACTIVE_PG (HWND, PG_ID, TANID, KAISYA_CD) VALUES (0, 'ZTA', @tan, '0001')", 0, New SqlParameter("@tan", C_TAN))
        SetHosyuPassword()
        Using f As New frmTanmatuState
            f.Show()
            Ctl(Of Control)(f, "txtTanmatuID").Text = C_TAN
            Ctl(Of Control)(f, "txtPgId").Text = "ZTA"
            ' The base-data value leaves the row in place; the stored password removes it.
            For Each pass As String In {"@MAGIC@", C_PASS}
                Ctl(Of Control)(f, "txtKobetuPassword").Text = pass
                AnswerNo(f, Sub() Invoke(f, "btnKobetuStart_Click", Nothing, EventArgs.Empty))
                Assert.Equal(If(pass = C_PASS, 0, 1), CInt(Scalar("SELECT COUNT(*) FROM C14_ACTIVE_PG WHERE TANID = @tan")))
            Next
        End Using
    End Sub

    ''' <summary>PI_Action（ボタン）を実行する間、開いたダイアログを PI_Answer に渡す（メッセージループから呼ぶ）</summary>
    Private Shared Sub WithDialogs(ByVal PI_Main As Form, ByVal PI_Action As Action, ByVal PI_Answer As Func(Of Form, Boolean))
        ' Forms already passed to PI_Answer are remembered, so a dialog that is still closing is
        ' not answered twice.
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Main OrElse Not frm.Visible OrElse handled.Contains(frm) Then Continue For
                        ' A form is marked handled only when PI_Answer returns True.
                        If PI_Answer(frm) Then handled.Add(frm)
                    Next
                End Sub
            t.Start()
            ' The action runs on the UI thread, so Tick only fires while it pumps messages, such
            ' as inside a modal dialog.
            PI_Action()
        End Using
    End Sub
End Class
