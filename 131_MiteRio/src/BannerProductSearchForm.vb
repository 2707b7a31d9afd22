' Edits a set of search conditions held in m_joken through a modal dialog. The constructor copies
' each condition into its text box and enables only the number ranges and the customer or supplier
' classification group that fit m_joken.TaisyoDen. btnOk_Click copies the boxes back only after
' ErrCheck accepts the ranges. F5 and Escape act as OK and Cancel unless a custom control's
' dropdown is open, and the order-number boxes open a lookup and are right-aligned to nine
' characters on leaving. Any exception is shown in a message box, and one raised while building
' the form makes the dialog end with Abort.
Partial Public Class BannerProductSearchForm
    Inherits System.Windows.Forms.Form

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim w_ErrMsg As String = ""

        Try

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            With m_joken
                txtJyuNoFr.Text = .JyuNoFr
                txtJyuNoTo.Text = .JyuNoTo

                ' Editable ranges follow TaisyoDen. Order enables HtuNo and the Tok group, Uri
                ' enables DenNo and the Tok group, and Purchase enables HtuNo, DenNo and the Sir
                ' group. Example: TaisyoDen = Uri fails this test, so the HtuNo boxes are locked
                ' and blanked, and it passes the DenNo test below.
                If .TaisyoDen = enmDenpyo.Order Or .TaisyoDen = enmDenpyo.Purchase Then
                    txtHtuNoFr.ReadOnly = False
                    txtHtuNoTo.ReadOnly = False
                    txtHtuNoFr.TabStop = True
                    txtHtuNoTo.TabStop = True
                    txtHtuNoFr.Text = .HtuNoFr
                    txtHtuNoTo.Text = .HtuNoTo
                Else
                    ' A disabled range is made read-only, taken out of the tab order and blanked
                    ' instead of loaded from m_joken. Because btnOk_Click reads every box back,
                    ' the stored value for a disabled range becomes an empty string on OK.
                    txtHtuNoFr.ReadOnly = True
                    txtHtuNoTo.ReadOnly = True
                    txtHtuNoFr.TabStop = False
                    txtHtuNoTo.TabStop = False
                    txtHtuNoFr.Text = ""
                    txtHtuNoTo.Text = ""
                End If

                If .TaisyoDen = enmDenpyo.Uri Or .TaisyoDen = enmDenpyo.Purchase Then
                    txtDenNoFr.ReadOnly = False
                    txtDenNoTo.ReadOnly = False
                    txtDenNoFr.TabStop = True
                    txtDenNoTo.TabStop = True
                    txtDenNoFr.Text = .DenNoFr
                    txtDenNoTo.Text = .DenNoTo
                Else
                    txtDenNoFr.ReadOnly = True
                    txtDenNoTo.ReadOnly = True
                    txtDenNoFr.TabStop = False
                    txtDenNoTo.TabStop = False
                    txtDenNoFr.Text = ""
                    txtDenNoTo.Text = ""
                End If

                ' The person-in-charge range and the Hin group below are loaded whatever TaisyoDen
                ' is. Each code box gets CdCheck right after its text is set, so the check runs on
                ' the restored value.
                txtTanCdFr.Text = .DenTanCdFr
                txtTanCdFr.CdCheck()
                txtTanCdTo.Text = .DenTanCdTo
                txtTanCdTo.CdCheck()

                ' Exactly one of the Tok and Sir groups is editable and the other is blanked,
                ' including the lbl...Nm labels beside its code boxes. Example: Purchase matches
                ' neither Order nor Uri, so the Else branch runs and only the Sir group is
                ' editable.
                If .TaisyoDen = enmDenpyo.Order Or .TaisyoDen = enmDenpyo.Uri Then

                    txtTokskKbn1.ReadOnly = False
                    txtTokskKbn2.ReadOnly = False
                    txtTokskKbn3.ReadOnly = False
                    txtTokskKbn4.ReadOnly = False
                    txtTokskKbn5.ReadOnly = False
                    txtTokBnrCd1.ReadOnly = False
                    txtTokBnrCd2.ReadOnly = False
                    txtTokBnrCd3.ReadOnly = False
                    txtTokBnrCd4.ReadOnly = False
                    txtTokBnrCd5.ReadOnly = False

                    txtTokskKbn1.TabStop = True
                    txtTokskKbn2.TabStop = True
                    txtTokskKbn3.TabStop = True
                    txtTokskKbn4.TabStop = True
                    txtTokskKbn5.TabStop = True
                    txtTokBnrCd1.TabStop = True
                    txtTokBnrCd2.TabStop = True
                    txtTokBnrCd3.TabStop = True
                    txtTokBnrCd4.TabStop = True
                    txtTokBnrCd5.TabStop = True

                    txtTokskKbn1.Text = .TokskKbn1
                    txtTokskKbn2.Text = .TokskKbn2
                    txtTokskKbn3.Text = .TokskKbn3
                    txtTokskKbn4.Text = .TokskKbn4
                    txtTokskKbn5.Text = .TokskKbn5
                    txtTokBnrCd1.Text = .TokBnrCd1
                    txtTokBnrCd1.CdCheck()
                    txtTokBnrCd2.Text = .TokBnrCd2
                    txtTokBnrCd2.CdCheck()
                    txtTokBnrCd3.Text = .TokBnrCd3
                    txtTokBnrCd3.CdCheck()
                    txtTokBnrCd4.Text = .TokBnrCd4
                    txtTokBnrCd4.CdCheck()
                    txtTokBnrCd5.Text = .TokBnrCd5
                    txtTokBnrCd5.CdCheck()

                    ' The Sir boxes and their name labels are emptied, so no supplier condition
                    ' survives into m_joken on OK for Order or Uri.
                    txtSirskKbn1.ReadOnly = True
                    txtSirskKbn2.ReadOnly = True
                    txtSirskKbn3.ReadOnly = True
                    txtSirskKbn4.ReadOnly = True
                    txtSirskKbn5.ReadOnly = True
                    txtSirBnrCd1.ReadOnly = True
                    txtSirBnrCd2.ReadOnly = True
                    txtSirBnrCd3.ReadOnly = True
                    txtSirBnrCd4.ReadOnly = True
                    txtSirBnrCd5.ReadOnly = True

                    txtSirskKbn1.TabStop = False
                    txtSirskKbn2.TabStop = False
                    txtSirskKbn3.TabStop = False
                    txtSirskKbn4.TabStop = False
                    txtSirskKbn5.TabStop = False
                    txtSirBnrCd1.TabStop = False
                    txtSirBnrCd2.TabStop = False
                    txtSirBnrCd3.TabStop = False
                    txtSirBnrCd4.TabStop = False
                    txtSirBnrCd5.TabStop = False

                    txtSirskKbn1.Text = ""
                    txtSirskKbn2.Text = ""
                    txtSirskKbn3.Text = ""
                    txtSirskKbn4.Text = ""
                    txtSirskKbn5.Text = ""
                    txtSirBnrCd1.Text = ""
                    lblSirBnrNm1.Text = ""
                    txtSirBnrCd2.Text = ""
                    lblSirBnrNm2.Text = ""
                    txtSirBnrCd3.Text = ""
                    lblSirBnrNm3.Text = ""
                    txtSirBnrCd4.Text = ""
                    lblSirBnrNm4.Text = ""
                    txtSirBnrCd5.Text = ""
                    lblSirBnrNm5.Text = ""

                Else

                    ' Reached for Purchase and for any TaisyoDen other than Order or Uri; the
                    ' roles of the two groups are swapped.
                    txtTokskKbn1.ReadOnly = True
                    txtTokskKbn2.ReadOnly = True
                    txtTokskKbn3.ReadOnly = True
                    txtTokskKbn4.ReadOnly = True
                    txtTokskKbn5.ReadOnly = True
                    txtTokBnrCd1.ReadOnly = True
                    txtTokBnrCd2.ReadOnly = True
                    txtTokBnrCd3.ReadOnly = True
                    txtTokBnrCd4.ReadOnly = True
                    txtTokBnrCd5.ReadOnly = True

                    txtTokskKbn1.TabStop = False
                    txtTokskKbn2.TabStop = False
                    txtTokskKbn3.TabStop = False
                    txtTokskKbn4.TabStop = False
                    txtTokskKbn5.TabStop = False
                    txtTokBnrCd1.TabStop = False
                    txtTokBnrCd2.TabStop = False
                    txtTokBnrCd3.TabStop = False
                    txtTokBnrCd4.TabStop = False
                    txtTokBnrCd5.TabStop = False

                    txtTokskKbn1.Text = ""
                    txtTokskKbn2.Text = ""
                    txtTokskKbn3.Text = ""
                    txtTokskKbn4.Text = ""
                    txtTokskKbn5.Text = ""
                    txtTokBnrCd1.Text = ""
                    lblTokBnrNm1.Text = ""
                    txtTokBnrCd2.Text = ""
                    lblTokBnrNm2.Text = ""
                    txtTokBnrCd3.Text = ""
                    lblTokBnrNm3.Text = ""
                    txtTokBnrCd4.Text = ""
                    lblTokBnrNm4.Text = ""
                    txtTokBnrCd5.Text = ""
                    lblTokBnrNm5.Text = ""

                    txtSirskKbn1.ReadOnly = False
                    txtSirskKbn2.ReadOnly = False
                    txtSirskKbn3.ReadOnly = False
                    txtSirskKbn4.ReadOnly = False
                    txtSirskKbn5.ReadOnly = False
                    txtSirBnrCd1.ReadOnly = False
                    txtSirBnrCd2.ReadOnly = False
                    txtSirBnrCd3.ReadOnly = False
                    txtSirBnrCd4.ReadOnly = False
                    txtSirBnrCd5.ReadOnly = False

                    txtSirskKbn1.TabStop = True
                    txtSirskKbn2.TabStop = True
                    txtSirskKbn3.TabStop = True
                    txtSirskKbn4.TabStop = True
                    txtSirskKbn5.TabStop = True
                    txtSirBnrCd1.TabStop = True
                    txtSirBnrCd2.TabStop = True
                    txtSirBnrCd3.TabStop = True
                    txtSirBnrCd4.TabStop = True
                    txtSirBnrCd5.TabStop = True

                    txtSirskKbn1.Text = .SirskKbn1
                    txtSirskKbn2.Text = .SirskKbn2
                    txtSirskKbn3.Text = .SirskKbn3
                    txtSirskKbn4.Text = .SirskKbn4
                    txtSirskKbn5.Text = .SirskKbn5
                    txtSirBnrCd1.Text = .SirBnrCd1
                    txtSirBnrCd1.CdCheck()
                    txtSirBnrCd2.Text = .SirBnrCd2
                    txtSirBnrCd2.CdCheck()
                    txtSirBnrCd3.Text = .SirBnrCd3
                    txtSirBnrCd3.CdCheck()
                    txtSirBnrCd4.Text = .SirBnrCd4
                    txtSirBnrCd4.CdCheck()
                    txtSirBnrCd5.Text = .SirBnrCd5
                    txtSirBnrCd5.CdCheck()

                End If

                ' The six Hin code boxes and five Hin classification boxes are always editable and
                ' always loaded from m_joken.
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5
                txtHinBnrCd1.Text = .HinBnrCd1
                txtHinBnrCd1.CdCheck()
                txtHinBnrCd2.Text = .HinBnrCd2
                txtHinBnrCd2.CdCheck()
                txtHinBnrCd3.Text = .HinBnrCd3
                txtHinBnrCd3.CdCheck()
                txtHinBnrCd4.Text = .HinBnrCd4
                txtHinBnrCd4.CdCheck()
                txtHinBnrCd5.Text = .HinBnrCd5
                txtHinBnrCd5.CdCheck()
                txtHinBnrCd6.Text = .HinBnrCd6
                txtHinBnrCd6.CdCheck()
            End With

            ' ラベル名称 設定
            lblTokskKbnNm1.Text = FK01.gstrTOKSK_KBN1
            lblTokskKbnNm2.Text = FK01.gstrTOKSK_KBN2
            lblTokskKbnNm3.Text = FK01.gstrTOKSK_KBN3
            lblTokskKbnNm4.Text = FK01.gstrTOKSK_KBN4
            lblTokskKbnNm5.Text = FK01.gstrTOKSK_KBN5

            ' Classification captions come from FK01 globals and are set whether or not their
            ' group is editable.
            lblSirskKbnNm1.Text = FK01.gstrSIRSK_KBN1
            lblSirskKbnNm2.Text = FK01.gstrSIRSK_KBN2
            lblSirskKbnNm3.Text = FK01.gstrSIRSK_KBN3
            lblSirskKbnNm4.Text = FK01.gstrSIRSK_KBN4
            lblSirskKbnNm5.Text = FK01.gstrSIRSK_KBN5

            lblHinKbnNm1.Text = FK01.gstrHIN_KBN1
            lblHinKbnNm2.Text = FK01.gstrHIN_KBN2
            lblHinKbnNm3.Text = FK01.gstrHIN_KBN3
            lblHinKbnNm4.Text = FK01.gstrHIN_KBN4
            lblHinKbnNm5.Text = FK01.gstrHIN_KBN5

            ' フォーカスの設定
            Me.ActiveControl = txtJyuNoFr

        Catch ex As Exception
            ' A fresh StackTrace's frame 0 is the method running this Catch, so the message ends
            ' with this form's type name and that method's name.
            Dim st As New StackTrace()
            w_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally
            ' Only an exception leaves a non-empty message. Abort is set now, and the Shown
            ' handler sets it again once the form is displayed. Setting DialogResult on a shown
            ' modal form closes it, so the caller gets Abort without user input.
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
                AddHandler Me.Shown, Sub(s As Object, ev As EventArgs) Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Escape and F5 act as the Cancel and OK buttons, passing Nothing for sender and e. They are
    ''' ignored while the active custom control has its dropdown open, so those keys stay with the
    ''' dropdown, and while the form is disabled. Enter and all other keys are left unhandled.
    ''' </summary>
    Private Sub FRM_LU42_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
            Case Keys.Escape
                e.Handled = True
                btnCancel_Click(Nothing, Nothing)
                Exit Sub
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
                Exit Sub
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Matches on the exact runtime type name, so only these four control types are recognised. A
    ''' derived type with another name, or any other control, falls to Case Else and returns the
    ''' False set first.
    ''' </summary>
    Private Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean
        GetCustomControlIsDroppedDown = False
        Select Case sender.GetType.Name
            Case "Ctl_GcColorText"
                If DirectCast(sender, Ctl_GcColorText).DroppedDown Then Return True
            Case "Ctl_GcColorDate"
                If DirectCast(sender, Ctl_GcColorDate).DroppedDown Then Return True
            Case "Ctl_GcColorNum"
                If DirectCast(sender, Ctl_GcColorNum).DroppedDown Then Return True
            Case "Ctl_GcColorCombo"
                If DirectCast(sender, Ctl_GcColorCombo).DroppedDown Then Return True
            Case Else
        End Select
    End Function

    Private Sub btnOk_Click(sender As System.Object, _
                              e As System.EventArgs) Handles btnOk.Click

        Dim w_ErrMsg As String = ""

        Try

            ' ErrCheck shows its own message for a bad range and leaves w_ErrMsg empty. Only
            ' exception text, from ErrCheck or from the copy below, reaches the Finally message
            ' box.
            If ErrCheck(w_ErrMsg) < 0 Then Exit Sub

            With m_joken
                ' The order and purchase-order numbers are stored untrimmed, keeping the
                ' nine-character padding from Validated, while every other field is trimmed.
                .JyuNoFr = txtJyuNoFr.Text
                .JyuNoTo = txtJyuNoTo.Text
                .HtuNoFr = txtHtuNoFr.Text
                .HtuNoTo = txtHtuNoTo.Text

                .DenNoFr = txtDenNoFr.Text.Trim
                .DenNoTo = txtDenNoTo.Text.Trim
                .DenTanCdFr = txtTanCdFr.Text.Trim
                .DenTanCdTo = txtTanCdTo.Text.Trim

                .TokskKbn1 = txtTokskKbn1.Text.Trim
                .TokskKbn2 = txtTokskKbn2.Text.Trim
                .TokskKbn3 = txtTokskKbn3.Text.Trim
                .TokskKbn4 = txtTokskKbn4.Text.Trim
                .TokskKbn5 = txtTokskKbn5.Text.Trim
                .TokBnrCd1 = txtTokBnrCd1.Text.Trim
                .TokBnrCd2 = txtTokBnrCd2.Text.Trim
                .TokBnrCd3 = txtTokBnrCd3.Text.Trim
                .TokBnrCd4 = txtTokBnrCd4.Text.Trim
                .TokBnrCd5 = txtTokBnrCd5.Text.Trim

                .SirskKbn1 = txtSirskKbn1.Text.Trim
                .SirskKbn2 = txtSirskKbn2.Text.Trim
                .SirskKbn3 = txtSirskKbn3.Text.Trim
                .SirskKbn4 = txtSirskKbn4.Text.Trim
                .SirskKbn5 = txtSirskKbn5.Text.Trim
                .SirBnrCd1 = txtSirBnrCd1.Text.Trim
                .SirBnrCd2 = txtSirBnrCd2.Text.Trim
                .SirBnrCd3 = txtSirBnrCd3.Text.Trim
                .SirBnrCd4 = txtSirBnrCd4.Text.Trim
                .SirBnrCd5 = txtSirBnrCd5.Text.Trim

                .HinKbn1 = txtHinKbn1.Text.Trim
                .HinKbn2 = txtHinKbn2.Text.Trim
                .HinKbn3 = txtHinKbn3.Text.Trim
                .HinKbn4 = txtHinKbn4.Text.Trim
                .HinKbn5 = txtHinKbn5.Text.Trim
                .HinBnrCd1 = txtHinBnrCd1.Text.Trim
                .HinBnrCd2 = txtHinBnrCd2.Text.Trim
                .HinBnrCd3 = txtHinBnrCd3.Text.Trim
                .HinBnrCd4 = txtHinBnrCd4.Text.Trim
                .HinBnrCd5 = txtHinBnrCd5.Text.Trim
                .HinBnrCd6 = txtHinBnrCd6.Text.Trim
            End With

            ' m_joken is written only on this path. OK set before Close tells the caller to use
            ' the updated conditions.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            w_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
            Exit Sub

        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closing without setting DialogResult leaves m_joken untouched, and a modal form closed this
    ''' way reports Cancel to ShowDialog.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, _
                                  e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns 0 when every range with both ends filled has From not above To, and -255 otherwise;
    ''' a range with a blank end is not checked. The first failing range focuses its To box, shows
    ''' its message and jumps to ErrCheck_Exit with PO_ErrMsg empty. An exception instead puts its
    ''' text in PO_ErrMsg for the caller to show.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ErrCheck = -255

        Try
            PO_ErrMsg = ""

            If txtJyuNoFr.Text.Trim <> "" And _
               txtJyuNoTo.Text.Trim <> "" Then
                ' Compared as strings, which orders numbers correctly here because Validated
                ' right-aligns both boxes to nine characters. "       12" < "      345" since a
                ' space sorts before digits, whereas unpadded "12" > "345".
                If txtJyuNoFr.Text > txtJyuNoTo.Text Then
                    Me.ActiveControl = txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo ErrCheck_Exit
                End If
            End If

            If txtHtuNoFr.Text.Trim <> "" And _
               txtHtuNoTo.Text.Trim <> "" Then
                If txtHtuNoFr.Text > txtHtuNoTo.Text Then
                    Me.ActiveControl = txtHtuNoTo
                    MessageBox.Show("発注Noの範囲指定が不正です", "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo ErrCheck_Exit
                End If
            End If

            ' Delivery numbers are compared as integers, so From "9" and To "10" pass. Text CInt
            ' cannot convert throws, and the Catch turns that into PO_ErrMsg.
            If txtDenNoFr.Text <> "" And _
               txtDenNoTo.Text <> "" Then
                If CInt(txtDenNoFr.Text) > CInt(txtDenNoTo.Text) Then
                    Me.ActiveControl = txtDenNoTo
                    MessageBox.Show("伝票Noの範囲指定が不正です", "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo ErrCheck_Exit
                End If
            End If

            If txtTanCdFr.Text.Trim <> "" And _
               txtTanCdTo.Text.Trim <> "" Then
                ' Person codes compare as plain strings without padding, so codes of unequal
                ' length compare character by character, e.g. "9" > "10".
                If txtTanCdFr.Text > txtTanCdTo.Text Then
                    Me.ActiveControl = txtTanCdTo
                    MessageBox.Show("伝票の担当者の範囲指定が不正です", "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo ErrCheck_Exit
                End If
            End If

            Return 0

' Reached only by GoTo after a failed range. Falling out of the Try leaves the -255 default as the
' result.
ErrCheck_Exit:

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Cancels the editor's own dropdown and opens the order lookup instead by replaying the event
    ''' as an F4 press on the same box.
    ''' </summary>
    Private Sub txtJyuNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtJyuNoFr.DropDownOpening, txtJyuNoTo.DropDownOpening

        e.Cancel = True

        txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))

    End Sub

    ''' <summary>
    ''' Shared by both order-number boxes. Read-only boxes never open the lookup, and a sender that
    ''' is not a Ctl_GcColorText fails the cast and is reported through the Catch.
    ''' </summary>
    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtJyuNoFr.KeyDown, txtJyuNoTo.KeyDown

        Dim w_ErrMsg As String = ""

        Try
            Dim ctl As Ctl_GcColorText = DirectCast(sender, Ctl_GcColorText)

            If ctl.ReadOnly = True Then Exit Sub

            Dim typSansyoJyu As New List(Of FK03Jyu.gtypFK03Jyu)

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4

                    ' Marking the key handled stops the box from also processing the Space or F4
                    ' press.
                    e.Handled = True

                    ' ShowSansyo fills typSansyoJyu with the chosen rows. Only a result of 0
                    ' copies the first row's JYU_NO into the box that raised the key; any other
                    ' result leaves the text as it was.
                    Select Case FK03Jyu.ShowSansyo(Me, typSansyoJyu, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                        Case 0
                            ctl.Text = typSansyoJyu(0).JYU_NO
                    End Select

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            w_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, "合計集計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Right-aligns From to nine characters, e.g. "123" becomes six spaces then "123". If To sorts
    ''' lower, To is raised to the same value, so a blank To is filled with From. Text longer than
    ''' nine characters is left as is, since the width only pads.
    ''' </summary>
    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated

        txtJyuNoFr.Text = Trim(txtJyuNoFr.Text)
        txtJyuNoFr.Text = String.Format("{0, " & 9 & "}", txtJyuNoFr.Text)
        If txtJyuNoTo.Text < txtJyuNoFr.Text Then
            txtJyuNoTo.Text = txtJyuNoFr.Text
        End If

    End Sub

    ''' <summary>
    ''' Pads To the same way but does not touch From, so a To entered below From is left for
    ''' ErrCheck to reject.
    ''' </summary>
    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated

        txtJyuNoTo.Text = Trim(txtJyuNoTo.Text)
        txtJyuNoTo.Text = String.Format("{0, " & 9 & "}", txtJyuNoTo.Text)

    End Sub

    ''' <summary>
    ''' Mirrors txtJyuNo_DropDownOpen for the purchase-order boxes, cancelling the dropdown and
    ''' sending a synthetic F4 to txtHtuNo_KeyDown.
    ''' </summary>
    Private Sub txtHtuNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtHtuNoFr.DropDownOpening, txtHtuNoTo.DropDownOpening

        e.Cancel = True

        txtHtuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))

    End Sub

End Class
