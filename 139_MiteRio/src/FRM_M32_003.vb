''' <summary>
''' Edits how a customer's bills are closed and how payment is collected, as a dialog whose public
''' fields act as both input and output. The caller fills the fields; Load selects the closing-type
''' radio button, which rebuilds the day lists and locks or unlocks the controls, and then copies
''' the field values into the controls. OK checks the entries, writes every control back into the
''' fields, and closes with DialogResult.OK. Every error path puts a message in a local string, and
''' the Finally block shows it instead of closing. Escape closes without writing anything back.
''' </summary>
Public Class FRM_M32_003
    ''' <summary>
    ''' Chooses among monthly, weekly and per-transaction closing. Load uses it to pick the radio
    ''' button, and OK overwrites it from the radio buttons.
    ''' </summary>
    Public m_SIME_TYPE As FKDef.genmSimeType
    Public m_KAISYU_CD_TUDO As String '都度請求時の回収方法コード
    Public m_KAISYU_NM_TUDO As String '都度請求時の回収方法名

    ''' <summary>
    ''' Taken from the first day combo's text. The lists offer 1–27 or 99 for monthly closing, 91–97
    ''' for weekly closing and 0 for per-transaction closing.
    ''' </summary>
    Public m_SIME_YMD1 As Integer
    Public m_KAISYU_CD1 As String
    Public m_KAISYU_NM1 As String

    ''' <summary>
    ''' For slots 2 and 3, a value of 0 marks the slot as unused. OK skips both the ordering check
    ''' and the required-code check for an unused slot.
    ''' </summary>
    Public m_SIME_YMD2 As Integer
    Public m_KAISYU_CD2 As String
    Public m_KAISYU_NM2 As String

    Public m_SIME_YMD3 As Integer
    Public m_KAISYU_CD3 As String
    Public m_KAISYU_NM3 As String

    ''' <summary>
    ''' The mid-term month text joined to the day text, such as "03" &amp; "31" = "0331". Load
    ''' splits it again by taking the first two and the last two characters.
    ''' </summary>
    Public m_CHUKET_MD As String
    Public m_CHUKET_KAISYU_CD As String
    Public m_CHUKET_KAISYU_NM As String

    Public m_HONKET_MD As String
    Public m_HONKET_KAISYU_CD As String
    Public m_HONKET_KAISYU_NM As String

    ''' <summary>
    ''' Fills the controls from the public fields. The radio button is set before any values are
    ''' copied, because its CheckedChanged handler clears the lists and the codes.
    ''' </summary>
    Private Sub FRM_M32_003_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'ショートカットの設定
        CtlDef.SetShortcuts(Me, Me.GcShortcut1, _
            New String() {"txtKaisyuCd1", "txtKaisyuCd2", "txtKaisyuCd3", _
                            "txtChuketKaisyuCd", "txtHonketKaisyuCd", _
                          "txtKaisyuCdTudo"}, True)


        ' Checking a radio button raises CheckedChanged, which rebuilds the day lists and empties
        ' the code boxes. The per-transaction code is therefore assigned on the same line, after
        ' the check.
        Select Case m_SIME_TYPE
            Case FKDef.genmSimeType.Tuki : radSimeTuki.Checked = True
            Case FKDef.genmSimeType.Syu : radSimeSyu.Checked = True
            Case Else : radSimeTudo.Checked = True : Me.txtKaisyuCdTudo.Text = m_KAISYU_CD_TUDO : Me.txtKaisyuCdTudo.m_Rm = m_KAISYU_NM_TUDO
        End Select

        ' The Integer is converted to text and shown in the combo that CheckedChanged has just
        ' filled for the chosen closing type.
        Me.cboSimeYmd1.Text = m_SIME_YMD1
        Me.txtKaisyuCd1.Text = m_KAISYU_CD1 : Me.txtKaisyuCd1.m_Rm = m_KAISYU_NM1

        Me.cboSimeYmd2.Text = m_SIME_YMD2
        Me.txtKaisyuCd2.Text = m_KAISYU_CD2 : Me.txtKaisyuCd2.m_Rm = m_KAISYU_NM2

        Me.cboSimeYmd3.Text = m_SIME_YMD3
        Me.txtKaisyuCd3.Text = m_KAISYU_CD3 : Me.txtKaisyuCd3.m_Rm = m_KAISYU_NM3

        ' The first two characters become the month and the last two become the day. For example,
        ' "0331" gives "03" and "31".
        Me.cboChuketM.Text = Microsoft.VisualBasic.Left(m_CHUKET_MD, 2)
        Me.cboChuketD.Text = Microsoft.VisualBasic.Right(m_CHUKET_MD, 2)

        Me.txtChuketKaisyuCd.Text = m_CHUKET_KAISYU_CD : Me.txtChuketKaisyuCd.m_Rm = m_CHUKET_KAISYU_NM

        Me.cboHonketM.Text = Microsoft.VisualBasic.Left(m_HONKET_MD, 2)
        Me.cboHonketD.Text = Microsoft.VisualBasic.Right(m_HONKET_MD, 2)

        Me.txtHonketKaisyuCd.Text = m_HONKET_KAISYU_CD : Me.txtHonketKaisyuCd.m_Rm = m_HONKET_KAISYU_NM

        'アクティブコントロール
        If Me.radSimeTuki.Checked = True Then
            ' Puts focus on whichever closing-type radio button Load selected.
            Me.ActiveControl = Me.radSimeTuki
        ElseIf Me.radSimeSyu.Checked = True Then
            Me.ActiveControl = Me.radSimeSyu
        Else
            Me.ActiveControl = Me.radSimeTudo
        End If
    End Sub

    ''' <summary>
    ''' Escape cancels the dialog, and F5 acts as the OK button.
    ''' </summary>
    Private Sub FRM_M32_003_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' DialogResult is never set to OK on this path, and the public fields keep the
                ' values the caller passed in.
                Me.Close()
            Case Keys.F5
                e.Handled = True
                ' Calls the OK handler with no sender or arguments, so the same checks, messages
                ' and close behaviour apply.
                Me.btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons. It rebuilds the day lists and sets which
    ''' controls can be edited for the chosen closing type, and it clears every collection code.
    ''' </summary>
    Private Sub radSimeTuki_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSimeTuki.CheckedChanged, radSimeSyu.CheckedChanged, radSimeTudo.CheckedChanged

        ' Switching radio buttons raises the event twice, once for the button being unchecked.
        ' Exiting on the unchecked sender makes the rebuild run once per switch.
        If CType(sender, RadioButton).Checked = False Then Exit Sub

        If Me.radSimeTuki.Checked = True Then
            ''月締め''

            '回収方法
            Me.lblKaisyuTudo.Visible = False
            With Me.txtKaisyuCdTudo
                .Text = ""
                .Visible = False
            End With

            '締日
            Me.cboSimeYmd1.Items.Clear()
            Me.cboSimeYmd2.Items.Clear()
            Me.cboSimeYmd3.Items.Clear()

            Dim intCnt As Integer
            ' For monthly closing, slot 1 gets 28 items: "1" to "27", then "99".
            For intCnt = 1 To 27 : Me.cboSimeYmd1.Items.Add(CStr(intCnt)) : Next
            Me.cboSimeYmd1.Items.Add("99")

            ' Slots 2 and 3 get 29 items: "0" to "27", then "99". Index 0 ("0") means the slot is
            ' unused.
            For intCnt = 0 To 27 : Me.cboSimeYmd2.Items.Add(CStr(intCnt)) : Me.cboSimeYmd3.Items.Add(CStr(intCnt)) : Next
            Me.cboSimeYmd2.Items.Add("99")
            Me.cboSimeYmd3.Items.Add("99")

            '締日1
            With Me.cboSimeYmd1
                .ReadOnly = False
                .TabStop = True
                ' Selects the last item, so slot 1 starts at "99".
                .SelectedIndex = .Items.Count - 1
            End With
            With Me.txtKaisyuCd1
                .ReadOnly = False
                .TabStop = True
                .Text = "" : .m_Rm = ""
            End With

            '締日2
            With Me.cboSimeYmd2
                .ReadOnly = False
                .TabStop = True
                ' Index 0 is "0", so slot 2 starts unused.
                .SelectedIndex = 0
            End With
            With Me.txtKaisyuCd2
                .ReadOnly = False
                .TabStop = True
                .Text = "" : .m_Rm = ""
            End With

            '締日3
            With Me.cboSimeYmd3
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.txtKaisyuCd3
                .ReadOnly = False
                .TabStop = True
                .Text = "" : .m_Rm = ""
            End With

            ' These settlement combos are not refilled here. OK treats index 0 as "no month" or
            ' "no day".
            With Me.cboChuketM
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.cboChuketD
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.txtChuketKaisyuCd
                .ReadOnly = False
                .TabStop = True
                .Text = "" : .m_Rm = ""
            End With

            With Me.cboHonketM
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.cboHonketD
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.txtHonketKaisyuCd
                .ReadOnly = False
                .TabStop = True
                .Text = "" : .m_Rm = ""
            End With

        ElseIf Me.radSimeSyu.Checked = True Then
            ''週締め''

            '回収方法
            Me.lblKaisyuTudo.Visible = False
            With Me.txtKaisyuCdTudo
                .Text = ""
                .Visible = False
            End With


            '締日
            Me.cboSimeYmd1.Items.Clear()
            Me.cboSimeYmd2.Items.Clear()
            Me.cboSimeYmd3.Items.Clear()

            Dim intCnt As Integer
            ' Weekly closing offers seven values, "91" to "97", for slot 1. Slots 2 and 3 get only
            ' "0", so they can never be used.
            For intCnt = 91 To 97 : Me.cboSimeYmd1.Items.Add(CStr(intCnt)) : Next
            Me.cboSimeYmd2.Items.Add("0")
            Me.cboSimeYmd3.Items.Add("0")

            '締日1
            With Me.cboSimeYmd1
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.txtKaisyuCd1
                .ReadOnly = False
                .TabStop = True
                .Text = "" : .m_Rm = ""
            End With

            '締日2
            With Me.cboSimeYmd2
                ' Slots 2 and 3 are read-only and skipped by Tab in weekly mode. Their lookup on
                ' Enter is also suppressed, because the key handler checks ReadOnly.
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With Me.txtKaisyuCd2
                .ReadOnly = True
                .TabStop = False
                .Text = "" : .m_Rm = ""
            End With

            '締日3
            With Me.cboSimeYmd3
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With Me.txtKaisyuCd3
                .ReadOnly = True
                .TabStop = False
                .Text = "" : .m_Rm = ""
            End With

            With Me.cboChuketM
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.cboChuketD
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.txtChuketKaisyuCd
                .ReadOnly = False
                .TabStop = True
                .Text = "" : .m_Rm = ""
            End With

            With Me.cboHonketM
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.cboHonketD
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = 0
            End With
            With Me.txtHonketKaisyuCd
                .ReadOnly = False
                .TabStop = True
                .Text = "" : .m_Rm = ""
            End With

        Else
            ''都度請求''

            '回収方法
            Me.lblKaisyuTudo.Visible = True
            ' The per-transaction box is shown but not cleared, so Load's value or a code typed
            ' earlier remains.
            With Me.txtKaisyuCdTudo
                .Visible = True
            End With

            ' In per-transaction mode every closing slot holds only "0" and is locked, so the
            ' stored days are all 0.
            Me.cboSimeYmd1.Items.Clear()
            Me.cboSimeYmd2.Items.Clear()
            Me.cboSimeYmd3.Items.Clear()
            Me.cboSimeYmd1.Items.Add("0")
            Me.cboSimeYmd2.Items.Add("0")
            Me.cboSimeYmd3.Items.Add("0")


            With Me.cboSimeYmd1
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With Me.txtKaisyuCd1
                .ReadOnly = True
                .TabStop = False
                .Text = "" : .m_Rm = ""
            End With

            With Me.cboSimeYmd2
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With Me.txtKaisyuCd2
                .ReadOnly = True
                .TabStop = False
                .Text = "" : .m_Rm = ""
            End With

            With Me.cboSimeYmd3
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With Me.txtKaisyuCd3
                .ReadOnly = True
                .TabStop = False
                .Text = "" : .m_Rm = ""
            End With


            ' Both settlement dates are locked at index 0 in per-transaction mode, and their codes
            ' are cleared.
            With Me.cboChuketM
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With Me.cboChuketD
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0

            End With
            With Me.txtChuketKaisyuCd
                .ReadOnly = True
                .TabStop = False
                .Text = "" : .m_Rm = ""
            End With

            With Me.cboHonketM
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With Me.cboHonketD
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With Me.txtHonketKaisyuCd
                .ReadOnly = True
                .TabStop = False
                .Text = "" : .m_Rm = ""
            End With


        End If

    End Sub


    ''' <summary>
    ''' Checks the entries and then writes them back. Each error sets strErrMsg and uses Exit Sub.
    ''' Because that still runs Finally, the message box appears and the form stays open. The form
    ''' closes with OK only when strErrMsg is still empty.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strErrMsg As String
        strErrMsg = ""

        Try

            'チェック
            If Me.radSimeTuki.Checked = True Then
                ' The days must strictly increase across the used slots. For example, 10, 20 and
                ' 15 fails because max(10, 20) = 20 ≥ 15. Slot 3 may follow slot 1 directly when
                ' slot 2 is "0". The default 99 in slot 1 fails against any used slot 2 or slot 3.
                If (Me.cboSimeYmd2.Text <> "0" And Val(Me.cboSimeYmd1.Text) >= Val(Me.cboSimeYmd2.Text)) _
                    Or (Me.cboSimeYmd3.Text <> "0" And Math.Max(Val(Me.cboSimeYmd1.Text), Val(Me.cboSimeYmd2.Text)) >= Val(Me.cboSimeYmd3.Text)) Then
                    strErrMsg = "締日は　締日1＜締日2＜締日3　でなければいけません"
                    Me.ActiveControl = Me.cboSimeYmd1
                    Exit Sub
                End If

            ElseIf Me.radSimeSyu.Checked = True Then
            Else
            End If

            If Me.radSimeTuki.Checked = True Or Me.radSimeSyu.Checked = True Then

                ' If a month is chosen, a day is required. If no month is chosen, the day is
                ' forced back to index 0, so a day is never saved without a month.
                If Me.cboChuketM.SelectedIndex <> 0 Then
                    If Me.cboChuketD.SelectedIndex = 0 Then
                        strErrMsg = "中間決算日を指定してください"
                        Me.ActiveControl = Me.cboChuketD
                        Exit Sub
                    End If
                Else
                    ' Because of this reset, the mid-term code check below can test the day index
                    ' alone: a non-zero day index implies a month.
                    Me.cboChuketD.SelectedIndex = 0
                End If
                If Me.cboHonketM.SelectedIndex <> 0 Then
                    If Me.cboHonketD.SelectedIndex = 0 Then
                        strErrMsg = "本決算日を指定してください"
                        Me.ActiveControl = Me.cboHonketD
                        Exit Sub
                    End If
                Else
                    Me.cboHonketD.SelectedIndex = 0
                End If

                ' Only two settlement months that are both chosen and equal are rejected.
                If Me.cboChuketM.SelectedIndex <> 0 And Me.cboHonketM.SelectedIndex <> 0 _
                   AndAlso Me.cboChuketM.SelectedIndex = Me.cboHonketM.SelectedIndex Then
                    strErrMsg = "中間決算と本決算の月が同じです。別の月を指定してください"
                    Me.ActiveControl = Me.cboChuketM
                    Exit Sub
                End If

                '回収方法必須チェック
                If (Me.radSimeTuki.Checked = True Or Me.radSimeSyu.Checked = True) _
                         And Me.txtKaisyuCd1.Text = "" Then
                    strErrMsg = "締日１の回収方法を指定してください"
                    Me.ActiveControl = Me.txtKaisyuCd1
                    Exit Sub

                End If

                ' Slot 2 needs a collection code only when its day is not index 0 ("0"). The same
                ' rule applies to slot 3.
                If Me.cboSimeYmd2.SelectedIndex <> 0 And Me.txtKaisyuCd2.Text = "" Then
                    strErrMsg = "締日２の回収方法を指定してください"
                    Me.ActiveControl = Me.txtKaisyuCd2
                    Exit Sub
                End If

                If Me.cboSimeYmd3.SelectedIndex <> 0 And Me.txtKaisyuCd3.Text = "" Then
                    strErrMsg = "締日３の回収方法を指定してください"
                    Me.ActiveControl = Me.txtKaisyuCd3
                    Exit Sub
                End If

                ' Checks the day index, while the final-settlement check uses the month index.
                ' After the resets above, both tests are equivalent.
                If Me.cboChuketD.SelectedIndex <> 0 And Me.txtChuketKaisyuCd.Text = "" Then
                    strErrMsg = "中間決算の回収方法を指定してください"
                    Me.ActiveControl = Me.txtChuketKaisyuCd
                    Exit Sub
                End If

                If Me.cboHonketM.SelectedIndex <> 0 And Me.txtHonketKaisyuCd.Text = "" Then
                    strErrMsg = "本決算の回収方法を指定してください"
                    Me.ActiveControl = Me.txtHonketKaisyuCd
                    Exit Sub
                End If
            Else
                ' Per-transaction closing needs only its own collection code.
                If Me.txtKaisyuCdTudo.Text = "" Then
                    strErrMsg = "回収方法を指定してください"
                    Me.ActiveControl = Me.txtKaisyuCdTudo
                    Exit Sub

                End If
            End If


            'メンバ設定
            If Me.radSimeTuki.Checked = True Then
                ' Write-back starts only after every check has passed.
                m_SIME_TYPE = FKDef.genmSimeType.Tuki
            ElseIf Me.radSimeSyu.Checked = True Then
                m_SIME_TYPE = FKDef.genmSimeType.Syu
            Else
                m_SIME_TYPE = FKDef.genmSimeType.Tudo
            End If
            ' The per-transaction code is stored in every mode. In the other modes it is empty,
            ' because CheckedChanged cleared it.
            m_KAISYU_CD_TUDO = Me.txtKaisyuCdTudo.Text
            m_KAISYU_NM_TUDO = Me.txtKaisyuCdTudo.m_Rm

            ' The combo text is converted implicitly to Integer. Text that is not numeric throws,
            ' and the Catch block turns that into a message.
            m_SIME_YMD1 = Me.cboSimeYmd1.Text
            m_KAISYU_CD1 = Me.txtKaisyuCd1.Text
            m_KAISYU_NM1 = Me.txtKaisyuCd1.m_Rm

            m_SIME_YMD2 = Me.cboSimeYmd2.Text
            m_KAISYU_CD2 = Me.txtKaisyuCd2.Text
            m_KAISYU_NM2 = Me.txtKaisyuCd2.m_Rm

            m_SIME_YMD3 = Me.cboSimeYmd3.Text
            m_KAISYU_CD3 = Me.txtKaisyuCd3.Text
            m_KAISYU_NM3 = Me.txtKaisyuCd3.m_Rm

            ' The saved value depends on the combo texts, not on their indexes. Load's
            ' two-character split restores it only when each part is two characters long.
            m_CHUKET_MD = Me.cboChuketM.Text & Me.cboChuketD.Text
            m_CHUKET_KAISYU_CD = Me.txtChuketKaisyuCd.Text
            m_CHUKET_KAISYU_NM = Me.txtChuketKaisyuCd.m_Rm

            m_HONKET_MD = Me.cboHonketM.Text & Me.cboHonketD.Text
            m_HONKET_KAISYU_CD = Me.txtHonketKaisyuCd.Text
            m_HONKET_KAISYU_NM = Me.txtHonketKaisyuCd.m_Rm

        Catch ex As System.Exception
            ' A StackTrace created here has this method as frame 0, so the message names this
            ' form's type and this method.
            Dim objStack As New System.Diagnostics.StackTrace() ' スタック情報オブジェクト生成
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name

        Finally
            ' The form closes with OK only when no check or exception produced a message.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        End Try
    End Sub


    ''' <summary>
    ''' When slot 2 is set back to "0", its code is cleared so that no code is saved for an unused
    ''' slot.
    ''' </summary>
    Private Sub cboSimeYmd2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSimeYmd2.SelectedIndexChanged
        If Me.cboSimeYmd2.SelectedIndex = 0 Then
            Me.txtKaisyuCd2.Text = ""
        End If
    End Sub

    Private Sub cboSimeYmd3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSimeYmd3.SelectedIndexChanged
        If Me.cboSimeYmd3.SelectedIndex = 0 Then
            Me.txtKaisyuCd3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Both settlement combos share this handler. The code is cleared only when both the month and
    ''' the day are at index 0.
    ''' </summary>
    Private Sub cboChuketM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChuketM.SelectedIndexChanged, cboChuketD.SelectedIndexChanged
        If Me.cboChuketM.SelectedIndex = 0 And Me.cboChuketD.SelectedIndex = 0 Then
            Me.txtChuketKaisyuCd.Text = ""
        End If
    End Sub
    Private Sub cboHonketM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHonketM.SelectedIndexChanged, cboHonketD.SelectedIndexChanged
        If Me.cboHonketM.SelectedIndex = 0 And Me.cboHonketD.SelectedIndex = 0 Then
            Me.txtHonketKaisyuCd.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter in any collection-code box either opens the lookup or moves focus forward.
    ''' </summary>
    Private Sub txtKaisyuCd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKaisyuCd1.KeyDown, txtKaisyuCd2.KeyDown, txtKaisyuCd3.KeyDown, txtChuketKaisyuCd.KeyDown, txtHonketKaisyuCd.KeyDown, txtKaisyuCdTudo.KeyDown
        '参照表示
        Dim bolSansyo As Boolean = False
        ' The lookup opens only for an empty box whose slot is active. A box that already has a
        ' code, or a locked slot, just advances focus.
        If e.KeyCode = Keys.Enter Then

            '各値チェックで参照呼出しの必要がある場合セット
            Select Case True
                Case sender Is Me.txtKaisyuCdTudo
                    If Me.txtKaisyuCdTudo.Text = "" Then bolSansyo = True
                Case sender Is Me.txtKaisyuCd1
                    ' For slot 1, the combo's ReadOnly flag tells whether the current mode uses
                    ' the slot. Slots 2 and 3 also require a day other than "0".
                    If Me.txtKaisyuCd1.Text = "" And Me.cboSimeYmd1.ReadOnly = False Then bolSansyo = True
                Case sender Is Me.txtKaisyuCd2
                    If Me.txtKaisyuCd2.Text = "" And Me.cboSimeYmd2.ReadOnly = False And Me.cboSimeYmd2.SelectedIndex <> 0 Then bolSansyo = True
                Case sender Is Me.txtKaisyuCd3
                    If Me.txtKaisyuCd3.Text = "" And Me.cboSimeYmd3.ReadOnly = False And Me.cboSimeYmd3.SelectedIndex <> 0 Then bolSansyo = True
                Case sender Is Me.txtChuketKaisyuCd
                    ' The settlement boxes test only that the month combo's text is not empty, not
                    ' its selected index.
                    If Me.txtChuketKaisyuCd.Text = "" And Me.cboChuketM.Text <> "" Then bolSansyo = True
                Case sender Is Me.txtHonketKaisyuCd
                    If Me.txtHonketKaisyuCd.Text = "" And Me.cboHonketM.Text <> "" Then bolSansyo = True
            End Select

            If bolSansyo Then
                ' The lookup is triggered by handing the box a new key event for F4.
                CType(sender, Ctl_GcCdBox).ShowSansyo(New System.Windows.Forms.KeyEventArgs(Keys.F4))
            Else
                ' Moves to the next tab stop forward, including nested controls, and wraps around
                ' at the end.
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If
    End Sub
End Class
