' Tests that the stock-move form's "mail to receiving warehouse" menu sends one move notice to the
' receiving warehouse. The test seeds a mail-enabled user, two warehouses and a product, and
' records which .eml files already exist. It then drives InventoryEntryForm through reflection to
' process kind 710 with one detail line. A WinForms Timer answers the windows that open while the
' menu item runs. Only .eml files created during the test are read back with MimeKit. Cleanup
' removes the seeded masters and the ZT-prefixed log rows.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 110 入出庫入力（D41）：入出庫（710）の伝票で、タイトルメニューの その他 → メール送信(入庫へ) が入庫倉庫のメールアドレスへ
''' 商品移動連絡を MailKit で送ること。画面は D41Tests と同じく New InventoryEntryForm で表示し（表示が要る：xvfb-run）、
''' 処理区分 入出庫・出庫倉庫・入庫倉庫・1行目の商品と数量を入れてメニューを押す。出たメール画面（FRM_FK27_MAIL）は OK、メッセージは閉じる。
''' 送信先は運用設定（C15_UNYO の SMTP_SERVER・PORT・MAIL_SECURITY）のメールサーバの代替（stubs/smtp、起動しておく）で、
''' 受けたメールはその .eml（SMTP_DIR、既定 /tmp/smtp-standin）。入力担当者は担当者 ZM41（代替が受けるアカウント：
''' SMTP_USER・SMTP_PASS、既定は stubs/smtp/start.sh と同じ）、入庫倉庫 ZS42・出庫倉庫 ZS43・商品 ZH42 を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class D41MailTests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_TAN As String = "ZM41"
    Private Const C_SOUKO As String = "ZS42"
    Private Const C_SYU_SOUKO As String = "ZS43"
    Private Const C_HIN As String = "ZH42"
    Private Const C_TO As String = "zs42-souko@localhost"
    Private Const C_FROM As String = "zm41-tanto@localhost"

    Public Sub New()
        MyBase.New("D41", C_KAI)
        ' The form's input user must be the user AddMasters inserts, because the sender address
        ' and mail account come from that user's record.
        FK01.gstrInpMan = C_TAN
    End Sub

    Protected Overrides Sub Cleanup()
        For Each sql As String In New String() {
                "DELETE FROM M29_TANTO WHERE KAISYA_CD = @kai AND TAN_CD = @tan",
                "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = @hin",
                "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD IN (@souko, @syu)"}
            ' All five parameters are passed to each statement, whether or not that statement uses
            ' them.
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@tan", C_TAN), New SqlParameter("@souko", C_SOUKO),
                                 New SqlParameter("@syu", C_SYU_SOUKO), New SqlParameter("@hin", C_HIN))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' Only log rows whose TANID starts with ZT are removed, so other company 0001 rows
            ' stay.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>メール設定のある担当者、メールアドレスのある入庫倉庫、出庫倉庫、商品</summary>
    Private Shared Sub AddMasters()
        ' RunSql's result is compared as an integer with 0 here. The mail account and password
        ' come from SMTP_USER and SMTP_PASS when those are set.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, MAIL, MAIL_ACCOUNT, MAIL_PASS, SIYO_KBN, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, '0001', @mail, @acc, @pass, 1, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TAN), New SqlParameter("@nm", "メールテスト担当"), New SqlParameter("@mail", C_FROM),
            New SqlParameter("@acc", If(Environment.GetEnvironmentVariable("SMTP_USER"), "miterio@localhost")),
            New SqlParameter("@pass", If(Environment.GetEnvironmentVariable("SMTP_PASS"), "smtp-standin")))))
        ' Only the receiving warehouse gets a MAIL value, so it is the only possible recipient.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, MAIL, SIYO_KBN, TRK_YMD, MNT_YMD) VALUES (@kai, @cd, @nm, @nm, @mail, 1, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SOUKO), New SqlParameter("@nm", "メールテスト倉庫"), New SqlParameter("@mail", C_TO))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN, TRK_YMD, MNT_YMD) VALUES (@kai, @cd, @nm, @nm, 1, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SYU_SOUKO), New SqlParameter("@nm", "メールテスト出庫倉庫"))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, LOT_FL, GENKA_HOU, SIYO_KBN, TANI_NM, HGEN_TNK_NUKI, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, 1, 0, 0, 1, @tani, 100, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "メールテスト商品"), New SqlParameter("@tani", "個"))))
    End Sub

    ''' <summary>画面のメンバー（デザイナの WithEvents メンバーやフィールド）</summary>
    Private Shared Function Member(Of T)(ByVal PI_Form As Form, ByVal PI_Name As String) As T
        ' Designer WithEvents members are properties, so the property is tried first and otherwise
        ' a non-public instance field. If neither exists, GetField returns Nothing and the call
        ' throws.
        Dim pi As PropertyInfo = PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If pi IsNot Nothing Then Return CType(pi.GetValue(PI_Form), T)
        Return CType(PI_Form.GetType().GetField(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), T)
    End Function

    <Fact>
    Public Sub SendMail_SendsMoveNoticeToReceivingWarehouse()
        AddMasters()
        Dim mailDir As String = If(Environment.GetEnvironmentVariable("SMTP_DIR"), "/tmp/smtp-standin")
        ' Snapshot of existing mail files, so that only files created by this test are counted; an
        ' empty set if the directory does not exist yet.
        Dim before As New HashSet(Of String)(If(Directory.Exists(mailDir), Directory.GetFiles(mailDir, "*.eml"), New String() {}))
        Dim texts As New List(Of String)
        Using f As New InventoryEntryForm()
            f.Show()
            Application.DoEvents()
            '処理区分 入出庫（710）、出庫倉庫を入れて Enter、入庫倉庫を入れて Enter：明細入力へ
            Dim kbn As Ctl_GcColorCombo = Member(Of Ctl_GcColorCombo)(f, "cboSyoriKbn")
            ' Picks the item whose Tag is "710"; First throws if the list has no such item.
            kbn.SelectedIndex = Enumerable.Range(0, kbn.Items.Count).First(Function(i) CStr(kbn.Items(i).Tag) = "710")
            For Each fld As String() In {New String() {"txtSyuSoukoCd", C_SYU_SOUKO}, New String() {"txtNyuSoukoCd", C_SOUKO}}
                Dim souko As Ctl_GcColorText = Member(Of Ctl_GcColorText)(f, fld(0))
                souko.Text = fld(1)
                ' Setting Modified and calling the KeyDown handler with Enter does in code what a
                ' user typing and pressing Enter would do. The shipping warehouse is handled
                ' before the receiving one.
                souko.Modified = True
                Invoke(f, fld(0) & "_KeyDown", souko, New KeyEventArgs(Keys.Enter))
                Application.DoEvents()
            Next
            '1行目：商品コードと数量（D41Tests と同じ）
            Dim sh As SheetView = Member(Of SheetView)(f, "spd1_Main")
            ' The lookup fills FK02.gusrFK02_Hin, which the next handler call takes as its product
            ' record.
            Assert.Equal(0, FK02.FK02_Search_Hin(C_HIN, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0))
            sh.Cells(0, 2).Text = C_HIN
            Invoke(f, "SpdInput_On_HinCd_Input", 0, FK02.gusrFK02_Hin, True)
            ' Each detail line uses two sheet rows: the code is in row 0, column 2, and the
            ' quantity in row 1, column 9.
            sh.Cells(1, 9).Value = 5D
            Invoke(f, "SpdInput_On_Sur", 0, True)
            'メール画面は OK（閉じなければ次は閉じる）、メッセージは文言を取って閉じる
            Dim handled As New HashSet(Of Form)
            Dim okClicked As Boolean = False
            ' A WinForms Timer ticks on the UI thread, so it still runs while the menu click is
            ' blocked in modal dialogs.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Skips the main form, hidden forms, FRM_COM09_001 and forms already
                            ' answered.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                            ' Only the first mail dialog is confirmed; if one appears again, it is
                            ' treated as a message and closed.
                            If TypeOf frm Is FRM_FK27_MAIL AndAlso Not okClicked Then
                                okClicked = True
                                Ctl(Of Button)(frm, "btnOk").PerformClick()
                                Continue For
                            End If
                            handled.Add(frm)
                            ' The message text is taken from the form's string fields, so every
                            ' string field of each closed form is collected.
                            For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                                If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                            Next
                            ' BeginInvoke defers Close until the tick handler has returned.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                ' Single throws if the menu or the item is missing or duplicated, which fails the
                ' test.
                Dim other As ToolStripMenuItem = Member(Of MenuStrip)(f, "titleMenu").Items.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "その他(&O)")
                Dim item As ToolStripItem = other.DropDownItems.Cast(Of ToolStripItem).Single(Function(m) m.Text = "メール送信(入庫へ)(&Z)")
                Assert.True(item.Enabled)
                item.PerformClick()
            End Using
        End Using
        Assert.Contains("メールを送信が完了しました。", texts)
        '代替が受けたメール 1 通：宛先は入庫倉庫、送信者・Bcc は入力担当者、件名と本文は商品移動連絡
        Dim kept As String() = Directory.GetFiles(mailDir, "*.eml").Where(Function(p) Not before.Contains(p)).ToArray()
        ' Exactly one new mail must have arrived.
        Assert.Single(kept)
        Dim msg As MimeKit.MimeMessage = MimeKit.MimeMessage.Load(kept(0))
        Assert.Equal(C_TO, msg.To.Mailboxes.Single().Address)
        Assert.Equal(C_FROM, msg.From.Mailboxes.Single().Address)
        Assert.Equal("商品移動連絡", msg.Subject)
        ' The sender appears among the envelope recipients as well as in From.
        Assert.Contains(C_FROM, msg.Headers("X-Envelope-To"))
        Assert.StartsWith("下記のとおり商品を移動します。", msg.TextBody)
        ' \S+ matches the warehouse code, followed by two spaces and the warehouse name.
        Assert.Matches("出庫：\S+  メールテスト出庫倉庫", msg.TextBody)
        Assert.Matches("入庫：\S+  メールテスト倉庫", msg.TextBody)
        Assert.Contains("商品コード：" & C_HIN, msg.TextBody)
        Assert.Contains("商品名：メールテスト商品", msg.TextBody)
    End Sub

End Class
