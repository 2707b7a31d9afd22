' Tests the purchase update-history screen against rows it writes itself for company 0001 and data
' number 993101. AddHd writes one header and a one-line body into either the log tables or the
' current slip tables, and Open supplies the startup arguments before showing the form. Each test
' seeds data, opens a PurchaseHistoryForm, drives it through its buttons or private handlers, and
' checks labels, the memo and ship-via viewers, or the refusal message. Cleanup deletes body rows
' before header rows, then the test supplier, then operation and active-program rows whose TANID
' starts with ZT.
Option Explicit On

Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 011 仕入更新履歴照会（DR31、参照）：データNo で開くとその仕入伝票の現在の件名・合計・メモの有無が出ること、伝票No を入れて Enter の後
''' |&lt; &gt; で更新履歴を順に見られ、メモのボタンでその版のメモが、海外の仕入先の伝票では入荷地の表示ボタンでその入荷地が出ること、伝票の無いデータNo は断ること。
''' 画面は Main と同じく New PurchaseHistoryForm で作り、データNo は起動引数（呼出し元・データNo）で渡して表示する（表示が要る：xvfb-run）。
''' 会社 0001 で仕入伝票 993101（現在、円建て）とその履歴（新規・修正後）を明細1行つきで入れ、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DR31Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_NO As Integer = 993101

    Public Sub New()
        MyBase.New("DR31", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Log tables go first and bodies before headers, so every row for this company and data
        ' number is removed whichever test wrote it; the RunSql result is not checked here, so a
        ' table with no matching rows does not fail cleanup.
        For Each tbl As String In New String() {"DR32_SIR_BD_LOG", "DR31_SIR_HD_LOG", "D32_SIR_BD", "D31_SIR_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO = @no", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_NO))
        Next
        ' Only the ship-via test inserts supplier ZT31R, but every cleanup deletes it, and the
        ' delete finds nothing when the row is absent.
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZT31R'", 0, New SqlParameter("@kai", C_KAI))
        ' The form writes operation and active-program rows under TANID values starting with ZT,
        ' and only this company's rows are touched.
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>履歴（PI_Tbl が DR31_SIR_HD_LOG なら LOG_FL・更新日 PI_Mnt）か現在の仕入ヘッダを、件名 PI_Kenmei・メモ PI_Memo で入れる</summary>
    Private Shared Sub AddHd(ByVal PI_Tbl As String, ByVal PI_Log As Integer, ByVal PI_Mnt As Date, ByVal PI_Kenmei As String, ByVal PI_Memo As String)
        ' Only the log table gets the LOG_FL column and value; the same parameter list, including
        ' @log, is passed either way.
        Dim log As Boolean = PI_Tbl = "DR31_SIR_HD_LOG"
        ' RunSql must return 0 for the insert to count. Data number and slip number are both C_NO,
        ' supplier and payer are both ZT31R, and the currency is JPY.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO " & PI_Tbl & " (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, SIHSK_CD, KENMEI, MEMO, TUKA_CD, " & If(log, "LOG_FL, ", "") & "CNTER, CHG_YMD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @no, @no, '20981210', 'ZT31R', 'ZT31R', @ken, @memo, 'JPY', " & If(log, "@log, ", "") & "0, @mnt, @mnt, @mnt)", 0,
            New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_NO), New SqlParameter("@ken", PI_Kenmei), New SqlParameter("@memo", PI_Memo),
            New SqlParameter("@log", PI_Log), New SqlParameter("@mnt", PI_Mnt))))
        ' The body follows the header into the log body table, so each version carries its own
        ' one-line detail.
        Dim bd As String = If(log, "DR32_SIR_BD_LOG", "D32_SIR_BD")
        ' One line of quantity 1 at unit price 500 gives amount 500, the total the screen later
        ' shows in lblGokeiKin; the item name reuses the header title.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO " & bd & " (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF, CNTER, CHG_YMD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @no, 1, 1, '110', @ken, 1, 500, 500, 500, 0, @mnt, @mnt, @mnt)", 0,
            New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_NO), New SqlParameter("@ken", PI_Kenmei), New SqlParameter("@mnt", PI_Mnt))))
    End Sub

    ''' <summary>Main と同じく起動引数（呼出し元 0・データNo）を入れて画面を開き、出たメッセージを返す</summary>
    Private Shared Function Open(ByVal f As PurchaseHistoryForm) As List(Of String)
        ' gstrAddParam is shared global state, so it is saved here and restored in Finally, and
        ' later tests see the original arguments even if showing the form throws.
        Dim saved As String() = FK01.gstrAddParam
        Try
            ' Element 1 is the caller, "0", and element 2 is the data number; element 0 is left
            ' empty.
            FK01.gstrAddParam = New String() {"", "0", CStr(C_NO)}
            ' Show and DoEvents run inside WithMessages so that the lookup by data number made at
            ' load time runs and any message boxes it raises are collected; the second callback
            ' does nothing.
            Return WithMessages(f, Sub()
                                             f.Show()
                                             Application.DoEvents()
                                         End Sub, Sub(t)
                                                  End Sub)
        Finally
            FK01.gstrAddParam = saved
        End Try
    End Function

    <Fact>
    Public Sub OpenWithDataNo_ShowsTheCurrentSlip()
        ' There is one log row, for the new entry, and a current slip with a different title and
        ' memo, so the assertions show that the screen opens on the current version.
        AddHd("DR31_SIR_HD_LOG", FKDef.genmLogKbn.Insert, #12/10/2098 9:00:00 AM#, "初版件名", "初版メモ")
        AddHd("D31_SIR_HD", 0, #12/11/2098 9:00:00 AM#, "修正件名", "修正メモ")
        Using f As New PurchaseHistoryForm()
            ' No message means the data number was found, and the slip number box is filled from
            ' it.
            Assert.Empty(Open(f))
            Assert.Equal(CStr(C_NO), Ctl(Of Ctl_GcColorText)(f, "txtDenNo").Text.Trim)
            Assert.Equal("修正件名", Ctl(Of Label)(f, "lblKenmei").Text.Trim)
            ' The total of 500 comes from the single body line, 1 × 500.
            Assert.Equal("500", Ctl(Of Label)(f, "lblGokeiKin").Text.Trim)
            ' The caption reports a memo because the current header's memo is not empty.
            Assert.Equal("メモ 有", Ctl(Of Button)(f, "btnMemo").Text)
        End Using
    End Sub

    <Fact>
    Public Sub MoveButtons_StepThroughTheVersions_MemoShowsTheVersionsMemo()
        ' There are two log versions, new and then updated, and a current slip identical to the
        ' updated one.
        AddHd("DR31_SIR_HD_LOG", FKDef.genmLogKbn.Insert, #12/10/2098 9:00:00 AM#, "初版件名", "初版メモ")
        AddHd("DR31_SIR_HD_LOG", FKDef.genmLogKbn.Update, #12/11/2098 9:00:00 AM#, "修正件名", "修正メモ")
        AddHd("D31_SIR_HD", 0, #12/11/2098 9:00:00 AM#, "修正件名", "修正メモ")
        Using f As New PurchaseHistoryForm()
            ' The form opens here without startup arguments, so the slip number is typed and Enter
            ' is simulated.
            f.Show()
            Application.DoEvents()
            Dim dn As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            dn.Text = CStr(C_NO)
            ' Modified is set to True, as a typed entry would leave it.
            dn.Modified = True
            ' The private KeyDown handler is invoked by reflection with Enter, and the second
            ' callback pumps messages while a message box is up.
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "txtDenNo_KeyDown", dn, New KeyEventArgs(Keys.Enter)), Sub(texts) Application.DoEvents()))
            ' |< moves to the first version, which is the new-entry log row.
            Ctl(Of Button)(f, "btnMoveFirst").PerformClick()
            Assert.Equal("新規", Ctl(Of Label)(f, "lblLogFl").Text)
            Assert.Equal("初版件名", Ctl(Of Label)(f, "lblKenmei").Text.Trim)
            Dim memo As String = Nothing
            ' The test relies on PerformClick returning only after the memo viewer closes. A 200
            ' ms timer ticking inside that viewer's message loop captures lblMemo and closes the
            ' viewer, so the click can return.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' The memo Is Nothing check stops a later tick from reading again
                            ' before the close takes effect.
                            If TypeOf frm Is MemoViewForm AndAlso frm.Visible AndAlso memo Is Nothing Then
                                memo = Ctl(Of Label)(frm, "lblMemo").Text
                                ' The close is queued with BeginInvoke instead of being called
                                ' while OpenForms is being walked.
                                frm.BeginInvoke(New Action(AddressOf frm.Close))
                            End If
                        Next
                    End Sub
                t.Start()
                Ctl(Of Button)(f, "btnMemo").PerformClick()
            End Using
            ' Seeing the first version's memo, not the current one, shows that the viewer follows
            ' the version on screen.
            Assert.Equal("初版メモ", memo)
            ' > moves to the second log row, the updated version.
            Ctl(Of Button)(f, "btnMoveNext").PerformClick()
            Assert.Equal("修正後", Ctl(Of Label)(f, "lblLogFl").Text)
            Assert.Equal("修正件名", Ctl(Of Label)(f, "lblKenmei").Text.Trim)
        End Using
    End Sub

    <Fact>
    Public Sub ShipViaButton_ShowsTheSlipsShipVia()
        AddHd("D31_SIR_HD", 0, #12/11/2098 9:00:00 AM#, "修正件名", "修正メモ")
        ' SHIP_VIA is set by an UPDATE because AddHd does not write that column.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("UPDATE D31_SIR_HD SET SHIP_VIA = 'Ｚ入荷地' WHERE KAISYA_CD = @kai AND DATA_NO = @no", 0,
            New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_NO))))
        '入荷地の行（海外）は海外の仕入先の伝票にだけ出る
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, GAIKOKU_FL, TUKA_CD, CNTER, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZT31R', 'ZT31R', 'Ｚ海外', 'Ｚ海外', 1, 'JPY', 0, GETDATE(), GETDATE())", 0,
            New SqlParameter("@kai", C_KAI))))
        Using f As New PurchaseHistoryForm()
            Assert.Empty(Open(f))
            Dim shown As String = Nothing
            ' This uses the same timer pattern as the memo test, but watches for ShipViaViewForm,
            ' whose text is also in a label named lblMemo.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If TypeOf frm Is ShipViaViewForm AndAlso frm.Visible AndAlso shown Is Nothing Then
                                shown = Ctl(Of Label)(frm, "lblMemo").Text
                                frm.BeginInvoke(New Action(AddressOf frm.Close))
                            End If
                        Next
                    End Sub
                t.Start()
                Ctl(Of Button)(f, "btnShipVia").PerformClick()
            End Using
            Assert.Equal("Ｚ入荷地", shown)
        End Using
    End Sub

    <Fact>
    Public Sub OpenWithDataNo_NoSlip_Refused()
        Using f As New PurchaseHistoryForm()
            ' No rows are inserted, so the startup lookup fails. Entries may be Nothing, hence the
            ' null check, and one entry must start with the not-found text.
            Assert.Contains(Open(f), Function(m) m IsNot Nothing AndAlso m.StartsWith("指定された仕入伝票は存在しません。"))
            ' After the refusal the slip number box is left empty.
            Assert.Equal("", Ctl(Of Ctl_GcColorText)(f, "txtDenNo").Text.Trim)
        End Using
    End Sub

End Class
