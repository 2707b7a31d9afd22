' Tests the payment history screen PaymentHistoryForm for data and slip number 990081: one log
' version with amount 3000 and a current slip with 4500. Exec adds company and number parameters
' and asserts success; EnterDenNo fills the slip number box, invokes the private Enter handler and
' returns the non-empty messages. The first test loads the slip, moves to the first version and
' clears with F6. The second test calls the slip number check directly, with no slip present, and
' expects the number to be wiped. Cleanup deletes bodies before headers, then the ZT rows.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 046 支払更新履歴照会（DR81）：伝票No を入れて Enter で支払伝票の更新履歴（支払履歴 DR81/DR82 と今の支払 D81/D82）を
''' 最後（現在）から出し、|&lt; で最初の版へ移ること。クリア（F6）で伝票No の入力へ戻ること。無い伝票No は伝票No の確認で消すこと。
''' 画面は Main と同じく New PaymentHistoryForm で作って表示し、伝票No 欄の Enter・移動ボタン・F キーの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に支払伝票（データNo・伝票No 990081）とその変更前のログを作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DR81Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_NO As Integer = 990081

    Public Sub New()
        MyBase.New("DR81", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Bodies are deleted before their headers, current tables first and log tables after.
        For Each tbl As String In New String() {"D82_SHA_BD", "D81_SHA_HD", "DR82_SHA_BD_LOG", "DR81_SHA_HD_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO = @no", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_NO))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Sub Exec(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        ' Only @kai and @no are fixed, and any other name a statement uses must come through
        ' PI_Prms.
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_NO)}
        prms.AddRange(PI_Prms)
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray())))
    End Sub

    ''' <summary>伝票No 欄に PI_DenNo を入れて Enter、出たメッセージを返す</summary>
    Private Shared Function EnterDenNo(ByVal PI_Form As Form, ByVal PI_DenNo As String) As List(Of String)
        Dim den As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(PI_Form, "txtDenNo")
        ' Null and empty entries are filtered out, so Assert.Empty passes when only blank messages
        ' were raised.
        Return WithMessages(PI_Form,
            Sub()
                den.Text = PI_DenNo
                den.Modified = True
                Invoke(PI_Form, "txtDenNo_KeyDown", den, New KeyEventArgs(Keys.Enter))
            End Sub,
            Sub(texts) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)).ToList()
    End Function

    <Fact>
    Public Sub Enter_ShowsTheCurrentSlipLast_AndMoveFirstShowsTheEarlierVersion_ClearReturnsToInput()
        ' The log version has LOG_FL 1 and a one-line body of 3000.
        Exec("INSERT INTO DR81_SHA_HD_LOG (KAISYA_CD, DATA_NO, LOG_FL, SIRSK_CD, DEN_NO, DEN_YMD, SIME_YMD, TAN_CD, TUKA_CD, INPMAN, MNT_PG_ID, MNT_PC_NM, MNT_YMD)" &
             " VALUES (@kai, @no, 1, 'ZT81', @no, '20261201', '20261231', '9999', 'JPY', '9999', 'D81', 'ZTPC1', '2026/12/01 10:00:00')")
        Exec("INSERT INTO DR82_SHA_BD_LOG (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, CHECK_MK, MNT_YMD) VALUES (@kai, @no, 1, 1, '810', 3000, 0, '2026/12/01 10:00:00')")
        ' The current slip is stamped later, with a body of 4500.
        Exec("INSERT INTO D81_SHA_HD (KAISYA_CD, DATA_NO, SIRSK_CD, DEN_NO, DEN_YMD, SIME_YMD, TAN_CD, TUKA_CD, INPMAN, MNT_PG_ID, MNT_PC_NM, MNT_YMD)" &
             " VALUES (@kai, @no, 'ZT81', @no, '20261203', '20261231', '9999', 'JPY', '9999', 'D81', 'ZTPC1', '2026/12/03 12:00:00')")
        Exec("INSERT INTO D82_SHA_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, CHECK_MK, MNT_YMD) VALUES (@kai, @no, 1, 1, '810', 4500, 0, '2026/12/03 12:00:00')")

        Using f As New PaymentHistoryForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(EnterDenNo(f, CStr(C_NO)))
            Assert.Equal("ZT81", Ctl(Of Label)(f, "lblSirskCd").Text.Trim)
            ' The count of 2 is the log version plus the current slip, and position 2 shows the
            ' current slip.
            Assert.Equal("2", Ctl(Of Label)(f, "lblRirekiCnt").Text.Trim)
            Assert.Equal("2", Ctl(Of Label)(f, "lblRirekiPos").Text.Trim)
            ' The current total of 4500 is shown as "4,500".
            Assert.Equal("4,500", Ctl(Of Label)(f, "lblGokeiKin").Text.Trim)

            ' The move handler is invoked with the first-version button as its sender.
            Invoke(f, "btnMove_Click", Ctl(Of Button)(f, "btnMoveFirst"), EventArgs.Empty)
            Assert.Equal("1", Ctl(Of Label)(f, "lblRirekiPos").Text.Trim)
            Assert.Equal("3,000", Ctl(Of Label)(f, "lblGokeiKin").Text.Trim)

            ' The F6 clear routine is invoked directly by reflection.
            Invoke(f, "SubF6Syori")
            Assert.False(Ctl(Of Control)(f, "grpHd").Visible)        '伝票No の入力へ戻る
            Assert.False(Ctl(Of Control)(f, "pnlRireki").Visible)
            Assert.True(Ctl(Of Ctl_GcColorText)(f, "txtDenNo").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DenNoCheck_ClearsADenNoWithoutSlip()
        ' This test inserts nothing, so no slip exists for C_NO when the check runs.
        Using f As New PaymentHistoryForm()
            f.Show()
            Application.DoEvents()
            Dim den As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            den.Text = CStr(C_NO)
            den.Modified = True
            ' The Validating handler is called directly with a fresh CancelEventArgs, and no
            ' message is expected: the unknown number is cleared without one.
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "txtDenNo_Validating", den, New ComponentModel.CancelEventArgs()), Sub(texts) Application.DoEvents()))
            Assert.Equal("", den.Text.Trim)
            ' m_nDataNo, read by reflection, stays 0, so no slip was loaded.
            Assert.Equal(0, CInt(f.GetType().GetField("m_nDataNo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)))
        End Using
    End Sub

End Class
