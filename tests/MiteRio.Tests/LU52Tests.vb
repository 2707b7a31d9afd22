' Calls the credit control form's data step directly. The form is built but never shown, its
' condition controls are set, and GetYosinData is invoked by reflection with a progress form.
' Meanwhile a timer closes any message window that appears. The summed row is then read back from
' the WLU52_YOSIN work table for user ZT52.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' 133 与信管理表（LU52）：印刷（F10）のデータ取得で請求先ごとの与信限度・売掛金・前受金をワーク WLU52_YOSIN に集計すること。
''' 画面は New CreditControlTableForm で作り（表示はしない）、F10 の処理が呼ぶ GetYosinData を呼ぶ。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の表が前提。
''' 得意先・残高の行はテスト用の会社 ZT52 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU52Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT52"

    Public Sub New()
        MyBase.New("LU52", C_KAI, "ZT52", "ZTPC52", "与信管理表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir
        ' Sets the workbook folder to the folder that holds the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU52Tests).Assembly.Location)

        '請求先 ZTY01：与信限度 500,000、期首売掛残 120,000・前受残 15,000
        For Each sql As String In New String() {
                "INSERT INTO M32_TOKSK (KAISYA_CD,TOKSK_CD,SEQSK_CD,TOKSK_RM,YSN_T_GAK,YSN_T_DAY,SIYO_KBN,CNTER) VALUES (@kai,'ZTY01','ZTY01',N'与信先',500000,'20260101',1,0)",
                "INSERT INTO M63_SEQSK_ZAN (KAISYA_CD,SEQSK_CD,ST_URZN_YMD,ST_URZN_KIN,ST_SEZN_YMD,ST_SEZN_KIN,ST_MAZN_YMD,ST_MAZN_KIN,CNTER) VALUES (@kai,'ZTY01','20261130',120000,'20261130',120000,'20261130',15000,0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    Protected Overrides Sub Cleanup()
        ' Deletes by company only, so every row written under ZT52 by the test or the form is
        ' removed.
        For Each tbl As String In New String() {"M32_TOKSK", "M63_SEQSK_ZAN", "WLU52_YOSIN", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Print_DataStep_SumsCreditFiguresPerBillingCustomer()
        '画面の Load は FK01_Initialize をやり直す（起動引数・実行ファイルのフォルダの MainDB.udl）ので、画面は表示せず
        'F10（SubF10Syori）が最初に呼ぶデータ取得 GetYosinData を、債権債務管理・伝票日付 2026/12/14 で呼ぶ
        Using f As New CreditControlTableForm()
            Ctl(Of Ctl_GcColorCombo)(f, "cboSyutuType").SelectedIndex = 1
            Ctl(Of Ctl_GcColorDate)(f, "txtDenDay").Text = "20261214"
            Ctl(Of Ctl_GcColorDate)(f, "txtTegDay").Text = "20261214"
            'その間に開いたメッセージボックスの文言を集めて閉じる
            Dim msgs As New List(Of String)
            Using prg As New FRM_COM09_001(f, True, LU52_Const.CSTR_COM09_001_GETDATA_TITLE, LU52_Const.CSTR_COM09_001_SETDATA_TITLE),
                  t As New Timer With {.Interval = 200}
                ' A Windows Forms timer ticks through the message loop, including the loop a modal
                ' box runs. That lets it close a box that would otherwise block the invoked
                ' method.
                AddHandler t.Tick,
                    Sub()
                        ' ToList copies the open forms first because closing changes
                        ' Application.OpenForms, and BeginInvoke defers each Close until after the
                        ' tick.
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            ' Uses the private msgbox_text field when the form type has one,
                            ' otherwise the window title.
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                Dim args As Object() = {prg, 0}
                Assert.True(CBool(f.GetType().GetMethod("GetYosinData", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)))
            End Using
            Assert.Empty(msgs)
        End Using

        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SEQSK_CD, YSN_T_GAK, URIKAKE_KIN, MAEUKE_KIN, UKETE_KIN FROM WLU52_YOSIN WHERE KAISYA_CD = @kai AND TANID = 'ZT52'", ds, "W", New SqlParameter("@kai", C_KAI))
        ' One billing customer was seeded, so one work row is expected. Its figures are the credit
        ' limit 500,000 and the opening receivable 120,000 and advance 15,000 from M63_SEQSK_ZAN.
        ' UKETE_KIN is expected to be zero because no row feeding it was seeded.
        Assert.Equal(1, ds.Tables("W").Rows.Count)
        Dim r As DataRow = ds.Tables("W").Rows(0)
        Assert.Equal("ZTY01", r("SEQSK_CD").ToString.Trim)
        Assert.Equal(New Decimal() {500000, 120000, 15000, 0},
                     New Decimal() {CDec(r("YSN_T_GAK")), CDec(r("URIKAKE_KIN")), CDec(r("MAEUKE_KIN")), CDec(r("UKETE_KIN"))})
    End Sub
End Class
