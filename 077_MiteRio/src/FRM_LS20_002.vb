''' <summary>
''' 支払予定表　詳細設定
''' 開いた時に m_Joken の詳細条件(締日・支払先分類・担当者・仕入先属性・金額ゼロ除外)を表示し、
''' OK の時だけ m_Joken に戻す。プリンタは画面(PaymentScheduleForm)の節の ZenkaiPrinterName に保存する。
''' </summary>
Public Class FRM_LS20_002
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Names the one section used both to read the saved printer when the dialog opens and to write
    ''' it back on OK, so a printer chosen here is preselected the next time.
    ''' </summary>
    Private Const C_INI_SECTION As String = "PaymentScheduleForm"

    Friend WithEvents txtSimeYmdFr As Ctl_GcColorDate
    Friend WithEvents txtSimeYmdTo As Ctl_GcColorDate
    Friend WithEvents txtSirskBnr As Ctl_GcCdBox
    Friend WithEvents lblSirskBnrNm As Label
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents lblTanRm As Label
    ''' <summary>
    ''' Text boxes 0 to 4 line up with SirskKbn1 to SirskKbn5 of m_Joken and with the five label
    ''' names taken from FK01. They have no event handlers, so they are a plain array rather than
    ''' WithEvents fields.
    ''' </summary>
    Private m_txtSirskKbn(4) As Ctl_GcColorText
    Friend WithEvents chkJogai_All0 As Ctl_ColorCheck
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    Public Sub New()
        Dim strErrMsg As String = ""
        Try
            Me.Text = "支払予定表　詳細設定"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.KeyPreview = True
            Me.ClientSize = New Size(470, 330)

            ' y is the top of the current row. Each row moves down 28 pixels (30 before the check
            ' box), and AddLabel and the input controls both use it, so a label always sits on the
            ' same row as its input.
            Dim y As Integer = 12
            AddLabel("締日", y)
            txtSimeYmdFr = New Ctl_GcColorDate With {.Location = New Point(110, y), .Size = New Size(99, 19)}
            Me.Controls.Add(New Label With {.Text = "～", .Location = New Point(215, y + 2), .Size = New Size(20, 18)})
            txtSimeYmdTo = New Ctl_GcColorDate With {.Location = New Point(240, y), .Size = New Size(99, 19)}
            Me.Controls.AddRange(New Control() {txtSimeYmdFr, txtSimeYmdTo})

            y += 28
            AddLabel("支払先分類1", y)
            lblSirskBnrNm = New Label With {.Location = New Point(200, y + 2), .Size = New Size(260, 18)}
            ' The name label is created first because it is passed to the code box as orgLabelRm.
            ' Created after this line, the box would be given Nothing.
            txtSirskBnr = New Ctl_GcCdBox With {.Location = New Point(110, y), .Size = New Size(80, 19),
                                               .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr1, .orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll,
                                               .orgLabelRm = lblSirskBnrNm, .orgNeedKeyDownSansyo = True, .orgNeedValidCheck = True}
            Me.Controls.AddRange(New Control() {txtSirskBnr, lblSirskBnrNm})

            y += 28
            AddLabel("担当者", y)
            lblTanRm = New Label With {.Location = New Point(200, y + 2), .Size = New Size(260, 18)}
            ' Same set-up as the supplier class box, but against the Tanto master and with
            ' orgInvalidCdClear also set.
            txtTanCd = New Ctl_GcCdBox With {.Location = New Point(110, y), .Size = New Size(80, 19),
                                            .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto, .orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll,
                                            .orgLabelRm = lblTanRm, .orgInvalidCdClear = True, .orgNeedKeyDownSansyo = True, .orgNeedValidCheck = True}
            Me.Controls.AddRange(New Control() {txtTanCd, lblTanRm})

            '仕入先属性区分(名称は運用設定から)
            Dim kbnNm() As String = {FK01.gstrSIRSK_KBN1, FK01.gstrSIRSK_KBN2, FK01.gstrSIRSK_KBN3, FK01.gstrSIRSK_KBN4, FK01.gstrSIRSK_KBN5}
            ' One row per attribute class. Each box takes at most 10 characters.
            For i As Integer = 0 To 4
                y += 28
                AddLabel(kbnNm(i), y)
                m_txtSirskKbn(i) = New Ctl_GcColorText With {.Location = New Point(110, y), .Size = New Size(80, 19), .MaxLength = 10}
                Me.Controls.Add(m_txtSirskKbn(i))
            Next

            y += 30
            chkJogai_All0 = New Ctl_ColorCheck With {.Text = "金額がすべて0の行を除外する", .Location = New Point(110, y), .Size = New Size(300, 20)}
            Me.Controls.Add(chkJogai_All0)

            y += 28
            AddLabel("プリンタ", y)
            cboPrinter = New Ctl_GcColorCombo With {.Location = New Point(110, y), .Size = New Size(350, 22)}
            Me.Controls.Add(cboPrinter)

            btnOk = New Button With {.Text = "OK(F5)", .Location = New Point(274, 290), .Size = New Size(88, 30)}
            btnCancel = New Button With {.Text = "ｷｬﾝｾﾙ", .Location = New Point(372, 290), .Size = New Size(88, 30)}
            Me.Controls.AddRange(New Control() {btnOk, btnCancel})

            '初期表示
            With MDL_LS20_Main.m_Joken
                txtSimeYmdFr.Text = .SimeYmdFr
                txtSimeYmdTo.Text = .SimeYmdTo
                txtSirskBnr.Text = .SirBnrCd1
                ' Each code is checked as soon as it is assigned. btnOk_Click repeats this pairing
                ' before it reads the codes back.
                txtSirskBnr.CdCheck()
                txtTanCd.Text = .SirTanCd
                txtTanCd.CdCheck()
                Dim kbn() As String = {.SirskKbn1, .SirskKbn2, .SirskKbn3, .SirskKbn4, .SirskKbn5}
                For i As Integer = 0 To 4
                    m_txtSirskKbn(i).Text = kbn(i)
                Next
                chkJogai_All0.Checked = .Jogai_All0
            End With

            'プリンタ(前回のプリンタ、無ければ既定のプリンタ、無ければ先頭)
            Dim MyPrinter As String = ""
            Dim strMyPrinter As String = ""
            Dim strDefPrinter As String = ""
            ' The saved name is used only when the read returns 0 and the value is not empty.
            ' Otherwise strMyPrinter stays empty for the check below.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, C_INI_SECTION, "ZenkaiPrinterName", MyPrinter) = 0 And MyPrinter <> "" Then
                strMyPrinter = Trim(MyPrinter)
            End If
            ' strDefPrinter is handed to FK04_GetPrinter and is then the name to select when the
            ' check gives back no saved printer.
            Dim strWanPrinter As String = Com02.Com02_CheckWanPrinter(strMyPrinter, "", False)
            Dim strPrinters() As String = FK04.FK04_GetPrinter(strDefPrinter)
            For i As Integer = 0 To strPrinters.Length - 1
                cboPrinter.AddList(strPrinters(i), strPrinters(i))
            Next
            If strWanPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strWanPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefPrinter, True, 0, 1)
                ' When neither name matches a list entry, the first printer is selected. With no
                ' printers at all the index stays -1, and OK then saves no printer.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            ' Focus starts on the first date box.
            Me.ActiveControl = txtSimeYmdFr

        Catch ex As Exception
            ' Any error is reported once in Finally, and the dialog result becomes Abort so the
            ' caller can tell that building the dialog failed.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, MDL_LS20_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Labels go at x 12, 95 pixels wide and 2 pixels below the row top, so their text lines up
    ''' with the 19-pixel inputs at x 110.
    ''' </summary>
    Private Sub AddLabel(ByVal PI_Text As String, ByVal PI_Y As Integer)
        Me.Controls.Add(New Label With {.Text = PI_Text, .Location = New Point(12, PI_Y + 2), .Size = New Size(95, 18)})
    End Sub

    ''' <summary>
    ''' KeyPreview in the constructor lets the form see these keys first. Keys are ignored while a
    ''' custom control's drop-down is open, so Escape and F5 go to that list instead of closing the
    ''' dialog.
    ''' </summary>
    Private Sub FRM_LS20_002_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Try
            ' Both codes are checked again before any value is copied, so m_Joken gets the same
            ' values the boxes now show.
            txtSirskBnr.CdCheck()
            txtTanCd.CdCheck()

            With MDL_LS20_Main.m_Joken
                .SimeYmdFr = Trim(txtSimeYmdFr.Text)
                .SimeYmdTo = Trim(txtSimeYmdTo.Text)
                .SirBnrCd1 = txtSirskBnr.Text.Trim
                .SirTanCd = txtTanCd.Text.Trim
                .SirskKbn1 = m_txtSirskKbn(0).Text.Trim
                .SirskKbn2 = m_txtSirskKbn(1).Text.Trim
                .SirskKbn3 = m_txtSirskKbn(2).Text.Trim
                .SirskKbn4 = m_txtSirskKbn(3).Text.Trim
                .SirskKbn5 = m_txtSirskKbn(4).Text.Trim
                .Jogai_All0 = chkJogai_All0.Checked
            End With

            ' The printer is written only when one is selected. m_Joken is already updated at this
            ' point, so if this write fails, the new conditions stay while the dialog stays open
            ' with the error.
            If cboPrinter.SelectedIndex >= 0 Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, C_INI_SECTION, "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            End If

            ' This is the only path that sets OK. It is set before Close so the caller can read
            ' it.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, MDL_LS20_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Cancel writes nothing back to m_Joken.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
