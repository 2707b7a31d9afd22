''' <summary>
''' Shows a print-condition dialog that collects a business unit, five item category codes, a
''' with/without data choice, four exclusion checkboxes and a printer. The constructor fills the
''' combos, loads the controls from the shared m_Joken through InitControl, and preselects a
''' printer. The preselected printer is the one saved in the ini file under the section named after
''' the sibling "001" form, or otherwise the system default. OK copies the controls back into
''' m_Joken through SetJoken, requires a printer, saves its name for next time and closes with
''' DialogResult.OK. Cancel and Escape close without touching m_Joken.
''' </summary>
Public Class FRM_LZ12_002

    Public Sub New()

        ' この呼び出しは、Windows フォームデザイナで必要です。
        InitializeComponent()

        ' Errors from the Try body are gathered here, and the Finally block reports any non-empty
        ' message.
        Dim strErrMsg As String = ""
        Dim strLzPrnSetFile As String = ""

        Try

            Call SetShortcuts(Me, GcShortcut1)

            ' The business combo must be filled before InitControl, because InitControl selects an
            ' entry by the stored code.
            Call FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou)

            lblHinKbnNm1.Text = gstrHIN_KBN1
            lblHinKbnNm2.Text = gstrHIN_KBN2
            lblHinKbnNm3.Text = gstrHIN_KBN3
            lblHinKbnNm4.Text = gstrHIN_KBN4
            lblHinKbnNm5.Text = gstrHIN_KBN5

            ' On failure InitControl returns -255 and fills strErrMsg. Exit Sub still runs
            ' Finally, which shows the message and sets DialogResult to Abort.
            If InitControl(strErrMsg) < 0 Then
                Exit Sub
            End If

            Dim strDefaultPrinter As String = ""
            Dim strZenkaiPrinterName As String = ""
            ' The section is the form name with "002" replaced by "001", so FRM_LZ12_002 reads
            ' FRM_LZ12_001. btnOk_Click writes the same key, so the last printer chosen is
            ' remembered. An empty saved value leaves strLzPrnSetFile empty.
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strZenkaiPrinterName) = 0 And strZenkaiPrinterName <> "" Then
                strLzPrnSetFile = Trim(strZenkaiPrinterName)
            End If
            Dim strWanPrinterName As String = Com02_CheckWanPrinter(strLzPrnSetFile, "", False)

            Dim strPrinter() As String
            ' FK04_GetPrinter returns the printer list and passes the default printer name back
            ' through strDefaultPrinter.
            strPrinter = FK04_GetPrinter(strDefaultPrinter)

            Dim I As Integer
            For I = 0 To strPrinter.Length - 1
                Call cboPrinter.AddList(strPrinter(I), strPrinter(I))
            Next
            ' A non-empty name from Com02_CheckWanPrinter takes priority over the system default
            ' printer.
            If strWanPrinterName <> "" Then
                Call FK04_GetComboSelectIndex(Me.cboPrinter, strWanPrinterName, True, 0, 1)
            Else
                Call FK04_GetComboSelectIndex(Me.cboPrinter, strDefaultPrinter, True, 0, 1)
                ' If the default printer was not matched, the first listed printer is chosen so
                ' the combo is not left blank.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = cboJigyou

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting DialogResult to Abort lets the caller tell that the dialog failed to
                ' initialise.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

        End Try
    End Sub

    Private Sub FRM_LZ12_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a dropdown is open or the form is disabled, so the dropdown keeps
        ' its own Escape and Enter handling.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)

            Case Keys.F5
                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)

            ' Enter moves focus along a fixed chain. It goes from txtHinKbn5 to whichever radio
            ' button is checked, through the four exclusion checkboxes in order, and then to the
            ' printer combo. Other controls are not handled here.
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "txtHinKbn5"
                        e.Handled = True
                        If radNskDataAri.Checked Then
                            Me.ActiveControl = radNskDataAri
                        Else
                            Me.ActiveControl = radNskDataNasi
                        End If
                    Case "radNskDataAri", "radNskDataNasi"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_Hassei0
                    Case "chkJogai_Hassei0"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_StartZan0
                    Case "chkJogai_StartZan0"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_EndZan0
                    Case "chkJogai_EndZan0"
                        e.Handled = True
                        Me.ActiveControl = chkJogai_All0
                    Case "chkJogai_All0"
                        e.Handled = True
                        Me.ActiveControl = cboPrinter
                End Select
        End Select
    End Sub


    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""
        Try
            ' SetJoken runs before the printer check, so m_Joken is already updated even if the
            ' printer check then stops the close.
            If SetJoken(strErrMsg) < 0 Then
                Exit Sub
            End If
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The printer name is saved only after both checks pass, under the same section and
            ' key the constructor reads.
            Call Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Cancel leaves m_Joken as it was, so InitControl will show the previous conditions next time.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 on success; -255 stays as the result when an exception fills PO_ErrMsg.
        InitControl = -255
        Try
            With m_Joken
                Call FK04_GetComboSelectIndex(Me.cboJigyou, .SokJigyouCd, True, -1, 0)
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5

                ' Exactly one of the two radio buttons is checked, following the stored NskData
                ' flag.
                If .NskData = True Then
                    radNskDataAri.Checked = True
                Else
                    radNskDataNasi.Checked = True
                End If

                chkJogai_Hassei0.Checked = .Jogai_Hassei0
                chkJogai_StartZan0.Checked = .Jogai_StartZan0
                chkJogai_EndZan0.Checked = .Jogai_EndZan0
                chkJogai_All0.Checked = .Jogai_All0

            End With

            InitControl = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try
    End Function
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' Mirrors InitControl field by field: 0 on success, -255 with PO_ErrMsg filled on any
        ' exception.
        SetJoken = -255
        Try
            With m_Joken

                .SokJigyouCd = cboJigyou.SelectedItem.Tag
                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text

                ' NskData is true only when radNskDataAri is checked, so radNskDataNasi needs no
                ' separate read.
                .NskData = radNskDataAri.Checked

                .Jogai_Hassei0 = chkJogai_Hassei0.Checked
                .Jogai_StartZan0 = chkJogai_StartZan0.Checked
                .Jogai_EndZan0 = chkJogai_EndZan0.Checked
                .Jogai_All0 = chkJogai_All0.Checked
            End With
            SetJoken = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try
    End Function

End Class
