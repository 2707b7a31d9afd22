' Drives the payment-entry form. The main test seeds a supplier that is also its own payee, types
' its code and presses Enter to reach detail entry, and sets the person in charge. It then fills
' the first detail's amount and runs F5, and checks the header, the detail and the running totals
' written. Another test forges the payee of the shown slip to check what copy (F10) records. A
' third checks the wait after starting another program without waiting. Cleanup deletes detail and
' log rows through the ZT81 headers, then the headers, the supplier and the total rows.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 062 支払入力（D81）：新規の支払伝票を更新（F5）で支払ヘッダ（D81_SHA_HD）と明細（D82_SHA_BD）に書くこと。
''' 画面は Main と同じく New FRM_D81_001 で作って表示し、支払先を入れて Enter（明細入力へ）、担当者を入れ、
''' 1行目（伝区 310）の支払額を入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 仕入先はコード ZT81 で始まる行を作り、その仕入先の支払伝票（とその履歴）とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D81Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Supplier code, also used as the payee code, so the header's SIHSK_CD is expected to equal
    ''' it.
    ''' </summary>
    Private Const C_SIR As String = "ZT81A"

    Public Sub New()
        MyBase.New("D81", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Subquery shared by the first three deletes. It reads the headers, which is why
        ' D81_SHA_HD is deleted only after them.
        Const C_MINE As String = "(SELECT DATA_NO FROM D81_SHA_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT81%')"
        For Each tbl As String In New String() {"DR82_SHA_BD_LOG", "DR81_SHA_HD_LOG", "D82_SHA_BD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_MINE, 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM D81_SHA_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT81%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT81%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"R21_SIRSHA", "R24_SIRSHAMAE"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT81%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>支払先を兼ねる仕入先を1件（月末締・円・使用）</summary>
    Private Shared Sub AddSupplier()
        ' SIHSK_CD gets the same code as SIRSK_CD, making the supplier its own payee.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_NM2, SIRSK_RM, SIME_TYPE, SIME_YMD1, SIYO_KBN, GENKAKE_FL," &
            " OYA_FL, TUKA_CD, SIRSK_SYUBETU, FB_TESURYO, SHA_FL, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, '', @nm, 0, 99, 1, 1, 1, 'JPY', '0', '0', '0', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR), New SqlParameter("@nm", "支払テスト仕入先"))))
    End Sub

    <Fact>
    Public Sub F5_NewPayment_WritesHeaderAndDetail()
        AddSupplier()
        Dim msgs As List(Of String)
        Using f As New FRM_D81_001()
            f.Show()
            Application.DoEvents()
            '支払先を入れて Enter：明細入力（伝区の初期明細）へ
            Dim sir As TextBox = Ctl(Of TextBox)(f, "txtSirskCd")
            sir.Text = C_SIR
            sir.Modified = True
            ' Enter on the supplier code loads the supplier and moves to detail entry with the
            ' default first line.
            Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            Dim tan As TextBox = Ctl(Of TextBox)(f, "txtTanCd")
            tan.Text = "9999"
            tan.Modified = True
            ' Validating is invoked directly with a fresh CancelEventArgs, the way leaving the box
            ' would run it.
            Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
            '1件目の明細（2段）の支払額：下段・5列目
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            ' Each detail spans two sheet rows, so the first detail's lower row is row 1. Its
            ' hidden code column must already read 310 before the amount goes in.
            Assert.Equal("310", sh.Cells(1, 9).Text)   '伝区コード（隠し列）
            ' Writing Value directly bypasses the cell editor, so only what F5 reads from the
            ' sheet is exercised.
            sh.Cells(1, 5).Value = 23456D
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using

        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.DEN_NO, H.SIHSK_CD, H.TAN_CD, H.MNT_PG_ID, B.DENKU_CD, B.KIN FROM D81_SHA_HD H" &
                                     " INNER JOIN D82_SHA_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd", ds, "D81",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        Dim rows As DataRowCollection = ds.Tables("D81").Rows
        ' A single joined row means one header with exactly one detail line: only the amount line
        ' is saved.
        Assert.Equal(1, rows.Count)
        Assert.Equal(C_SIR, rows(0)("SIHSK_CD").ToString.Trim)
        Assert.Equal("9999", rows(0)("TAN_CD").ToString.Trim)
        ' Expected to equal the program id the base constructor receives.
        Assert.Equal("D81", rows(0)("MNT_PG_ID").ToString.Trim)
        Assert.Equal("310", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(23456D, CDec(rows(0)("KIN")))
        ' The success message carries the new slip number, so it is matched against the DEN_NO
        ' read back.
        Assert.Contains("伝票No[" & CStr(rows(0)("DEN_NO")) & "]で登録しました。", msgs)
        '支払は買掛（R21）を支払額だけ下げ、前払（R24）には入らない（伝区 310 の買掛符号 -1・前払符号 0）
        Dim rui As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT (SELECT SUM(ZEIOFF + ZEI) FROM R21_SIRSHA WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT81%' AND DEN_BNR_CD = '3') AS R21," &
                                     " (SELECT COUNT(*) FROM R24_SIRSHAMAE WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT81%') AS R24", rui, "RUI",
                                     New SqlParameter("@kai", C_KAI))
        ' ZEIOFF and ZEI are summed, so any split between the taxable part and the tax passes as
        ' long as the total is minus 23,456.
        Assert.Equal(-23456D, CDec(rui.Tables("RUI").Rows(0)("R21")))
        Assert.Equal(0, CInt(rui.Tables("RUI").Rows(0)("R24")))
    End Sub

    ''' <summary>複写（F10）は複写元の支払先コードを表示中の伝票から取る（仕入先マスタの支払先ではない）</summary>
    <Fact>
    Public Sub F10_Copy_TakesOldPayeeFromTheShownSlip()
        AddSupplier()
        Using f As New FRM_D81_001()
            f.Show()
            Application.DoEvents()
            Dim sir As TextBox = Ctl(Of TextBox)(f, "txtSirskCd")
            sir.Text = C_SIR
            sir.Modified = True
            Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
            '表示中の伝票の支払先（マスタの支払先 ZT81A と違う）
            Dim fi As Reflection.FieldInfo = GetType(FRM_D81_001).GetField("m_ShaOld", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Dim old As ValueType = CType(fi.GetValue(f), ValueType)   '箱のまま書き換える
            old.GetType().GetField("SIHSK_CD").SetValue(old, "ZT81P")
            fi.SetValue(f, old)
            ' Messages from F10 are collected but not checked; only the copy setting is asserted.
            WithMessages(f, Sub() Invoke(f, "SubF10Syori"), Sub(texts) Application.DoEvents())
        End Using
        ' g_CopySetting is a shared field of MDL_Main, read by reflection with no instance.
        Dim cs As Object = GetType(FRM_D81_001).Assembly.GetType("MiteRio.MDL_Main").GetField("g_CopySetting").GetValue(Nothing)
        Assert.Equal("ZT81P", cs.GetType().GetField("Old_SIHSK_CD").GetValue(cs))
    End Sub

    ''' <summary>
    ''' 支払先コードのダブルクリックで M42 を待たずに開いたあと：待ち（Sleep して C14_ACTIVE_PG を読む）が
    ''' M42 の登録を見つけ、メッセージなしで画面が使えるようになる
    ''' </summary>
    <Fact>
    Public Sub KickMstNoWait_WaitsForStartedProgram_ThenEnablesForm()
        Using f As New FRM_D81_001()
            f.Show()
            Application.DoEvents()
            ' An empty message list and an enabled form together show that the wait ended without
            ' any message.
            Dim msgs As List(Of String) = KickNoWait(f, "M42")
            Assert.Empty(msgs)
            Assert.True(f.Enabled)
        End Using
    End Sub

End Class
