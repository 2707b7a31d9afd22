' Tests the data-deletion screen in two cases: a successful delete on a throwaway company, and a
' refusal on company 0001. The success test builds that company row by row through Sql, which
' fails on any non-zero result. It then loads login data for the company by reflection before
' opening the form. Run calls F5 while a timer answers every dialog that opens. The password form
' is filled in and started; any other dialog has its non-empty string fields collected as message
' texts and is answered Yes. Cleanup clears the test company from every table touched, plus ZT log
' rows of 0001.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 102 データ削除処理（C30）：3 年より前の決算年月日を選んで実行（F5）し、パスワードを入れて続行すると、その日までの伝票を消し、
''' 後の伝票は残すこと（見積で見る）。3 年より前の年度が無ければ決算年月日が無いと断ること。
''' 画面は Main と同じく New DataDeletionForm で作って表示する（表示が要る：xvfb-run）。パスワードは確認画面に入れて開始ボタンを押す。
''' 他のデータを消さないよう、削除は会社 Z030（会社・在庫開始日 2021/01/01（在庫の繰越も通る）・会社 0001 と同じ伝区・2021 年度と 2026 年度の販売年度・残高のある請求先と支払先・見積 2 件を作る）で行い、その会社の行を後で消す。
''' 断る方は会社 0001（3 年より前の年度が無い）で見る。
''' </summary>
<Collection("FK01")>
Public Class C30Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "Z030"

    Public Sub New()
        MyBase.New("C30", C_KAI, PI_LoadLogin:=False)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D02_MIT_BD", "D01_MIT_HD", "DR02_MIT_BD_LOG", "DR01_MIT_HD_LOG", "WC30_DEL_DENPYO", "WC30_ZAIKO", "R31_SOUKO_HIN",
                                                "M63_SEQSK_ZAN", "M64_SIHSK_ZAN", "M32_TOKSK", "M42_SIRSK", "R13_KAISYU_YOTEI", "R23_KESAI_YOTEI",
                                                "C15_UNYO", "C06_DENKU", "C02_HANB_NDO", "M02_KAISYA", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        Next
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String)
        ' Every statement gets @kai bound to the test company; statements without the parameter
        ' ignore it.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, New SqlParameter("@kai", C_KAI))))
    End Sub

    ''' <summary>FK01_Initialize と同じく会社・担当者・このプログラムの権限を読む</summary>
    Private Shared Sub LoadLogin(ByVal PI_KaiCd As String)
        FK01.gstrKaiCd = PI_KaiCd
        Dim args As Object() = {""}
        ' The loader is static and non-public, hence reflection. A return other than 0 fails the
        ' test.
        Assert.Equal(0, CInt(GetType(FK01).GetMethod("FK01_LoadLoginInfo", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)))
    End Sub

    ''' <summary>実行（F5）：パスワードを入れて開始し、確認に「はい」で答える。出たメッセージを返す</summary>
    Private Shared Function Run(ByVal f As Form) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        ' The dialog is marked handled as soon as it is seen, so each dialog is
                        ' answered exactly once even if it stays open for a few ticks.
                        handled.Add(frm)
                        Dim box As Form = frm
                        If TypeOf frm Is PasswordConfirmForm Then
                            box.BeginInvoke(New Action(
                                Sub()
                                    Ctl(Of Control)(box, "txtPassword").Text = "@MAGIC@"
                                    Ctl(Of Button)(box, "btnStart").PerformClick()
                                End Sub))
                        Else
                            ' The dialog's message text is taken from all of its string fields,
                            ' whatever the dialog type. Empty and null values are dropped on
                            ' return.
                            For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                                If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                            Next
                            ' Setting DialogResult on a modal form closes it and returns Yes to
                            ' the code that opened it.
                            box.BeginInvoke(New Action(Sub() box.DialogResult = DialogResult.Yes))
                        End If
                    Next
                End Sub
            t.Start()
            Invoke(f, "SubF5Syori")
        End Using
        Return texts.Where(Function(s) Not String.IsNullOrEmpty(s)).ToList
    End Function

    <Fact>
    Public Sub F5_DeletesTheSlipsUpToTheChosenYearEnd()
        Sql("INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RM) VALUES (@kai, N'削除テスト会社', N'削除テスト')")
        ' For y = 2021, the year runs 2021/04/01 to 2022/03/31 with SETL_YMD '20220399' and KISU
        ' 1. For y = 2026, it runs 2026/04/01 to 2027/03/31 with KISU 6.
        For Each y As Integer In {2021, 2026}
            Sql("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD, KISU, CNTER, INPMAN, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, '" & (y + 1) & "0399', '" & y & "0401', '" & (y + 1) & "0331', " & (y - 2020) & ", 0, '9999', GETDATE(), GETDATE())")
        Next
        '在庫開始日は削除する日の後（在庫の繰り越しはしない）
        Sql("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, KEY_NM, UNYO_VAL, HENKO_OK, HYOJI_OK, CNTER) VALUES (@kai, '', '', 'ZAIKO_KAISI_YMD', 'ZAIKO_KAISI_YMD', '20210101', '1', '1', 0)")
        '伝区は会社 0001 と同じ（伝票のクラスが初期化で読む）
        Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, GENKAKE_FL, DENKU_RM, KAIK_FUGO, ZEIDEN_FL, ZAIK_FUGO, SUR_FUGO, URIK_FUGO, MUKE_FUGO, SIWAKE_FL, MHAR_FUGO, KNG_FUGO, TANKA_FUGO, TANKA_UPD_FL, DEN_BNR_CD, SIYO_KBN, UTIWAKE_FL, BNR_FUGO, DENKU_NM, GYOMU_FL, CNTER) SELECT @kai, DENKU_CD, GENKAKE_FL, DENKU_RM, KAIK_FUGO, ZEIDEN_FL, ZAIK_FUGO, SUR_FUGO, URIK_FUGO, MUKE_FUGO, SIWAKE_FL, MHAR_FUGO, KNG_FUGO, TANKA_FUGO, TANKA_UPD_FL, DEN_BNR_CD, SIYO_KBN, UTIWAKE_FL, BNR_FUGO, DENKU_NM, GYOMU_FL, CNTER FROM C06_DENKU WHERE KAISYA_CD = '0001'")
        '残高を繰り越す請求先・支払先（残高の行が無いと繰り越しが進まない）
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_TYPE, SIME_YMD1, SIYO_KBN, OYA_FL, TUKA_CD, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZC30', 'ZC30', 'ZC30', 'ZC30', 0, 99, 1, 1, 'JPY', GETDATE(), GETDATE())")
        ' Balance start dates of 2021/03/31 sit just before the first sales year.
        Sql("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN, ST_SEZN_YMD, ST_SEZN_KIN, CNTER) VALUES (@kai, 'ZC30', '20210331', 0, '20210331', 0, 0)")
        Sql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, SIME_YMD1, OYA_FL, TUKA_CD, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZC30', 'ZC30', 'ZC30', 'ZC30', 1, 99, 1, 'JPY', GETDATE(), GETDATE())")
        Sql("INSERT INTO M64_SIHSK_ZAN (KAISYA_CD, SIHSK_CD, ST_KAZN_YMD, ST_KAZN_KIN, ST_SHZN_YMD, ST_SHZN_KIN, CNTER) VALUES (@kai, 'ZC30', '20210331', 0, '20210331', 0, 0)")
        ' Quote 990301 is dated 2022/01/10, inside the year ending 2022/03/31, so it must be
        ' deleted. Quote 990302 is dated 2026/01/10, after that year, so it must stay.
        For Each m As String() In {New String() {"990301", "20220110"}, New String() {"990302", "20260110"}}
            Sql("INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, DEN_YMD, CNTER, TRK_YMD, MNT_YMD) VALUES (@kai, " & m(0) & ", '" & m(0) & "', '" & m(1) & "', 0, GETDATE(), GETDATE())")
            Sql("INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, HIN_CD, SUR, TANKA, KIN, CNTER, TRK_YMD, MNT_YMD) VALUES (@kai, " & m(0) & ", 1, 1, 'ZH30', 1, 100, 100, 0, GETDATE(), GETDATE())")
        Next
        ' Login data must be loaded for the test company before the form is built.
        LoadLogin(C_KAI)
        Using f As New DataDeletionForm()
            f.Show()
            Application.DoEvents()
            '決算年月日は 3 年より前の年度（2022/03/31）だけ
            Assert.Equal("2022/03/31", Ctl(Of Control)(f, "cboDelNend").Text)
            Assert.Contains("データを削除しました。", Run(f))
        End Using
        Dim ds As New DataSet
        ' The inner join counts a quote only if both its header and its body remain.
        FK01.gcnnMain.ExecuteAdapter("SELECT HD.MDATA_NO FROM D01_MIT_HD AS HD INNER JOIN D02_MIT_BD AS BD ON BD.KAISYA_CD = HD.KAISYA_CD AND BD.MDATA_NO = HD.MDATA_NO WHERE HD.KAISYA_CD = @kai",
                                     ds, "D01", New SqlParameter("@kai", C_KAI))
        Assert.Equal({990302}, ds.Tables("D01").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray)
    End Sub

    <Fact>
    Public Sub F5_WithoutAYearOlderThanThreeYears_IsRefused()
        ' Company 0001 is used as it stands. Its combo must be empty, and F5 must answer with the
        ' message asking for a settlement date.
        LoadLogin("0001")
        Using f As New DataDeletionForm()
            f.Show()
            Application.DoEvents()
            Assert.Equal("", Ctl(Of Control)(f, "cboDelNend").Text.Trim)
            Assert.Contains("決算年月日を指定してください", Run(f))
        End Using
    End Sub
End Class
