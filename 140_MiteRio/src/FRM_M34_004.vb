''' <summary>
''' Dialog that takes a new direct-destination code, checks it with the text box's own CdCheck when
''' Enter is pressed, and closes with DialogResult.OK only after a passing check. An empty box after
''' CdCheck counts as a pass. Any other result shows the already-registered message and keeps OK
''' disabled. OK starts disabled at load, and the TextChanged handler disables it again on every
''' edit, so the user must press Enter again before OK or F5 can close the dialog.
''' </summary>
Public Class FRM_M34_004

    ''' <summary>
    '''フォームロード
    ''' </summary>
    Private Sub FRM_M34_004_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblSetumei.Text = ""
        btnOk.Enabled = False
    End Sub

    Private Sub txtNewTokskCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewChokusoCd.KeyDown
        Dim sGetuji As String = ""
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    txtNewChokusoCd.CdCheck()
                    If txtNewChokusoCd.Text = "" Then
                        ' Putting the code back raises TextChanged, which disables OK, so OK must
                        ' be enabled after this line and not before.
                        txtNewChokusoCd.Text = txtNewChokusoCd.m_PreCheckCd
                        lblSetumei.Text = ""
                        btnOk.Enabled = True
                        Me.ActiveControl() = btnOk
                    Else
                        '既に登録されています
                        lblSetumei.Text = "この直送先コードは既に登録されています。"
                        btnOk.Enabled = False
                    End If
            End Select
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Frame 0 of a new StackTrace is this handler itself, so the message names this form's
            ' type and this method.
            sGetuji = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sGetuji <> "" Then
                MessageBox.Show(sGetuji, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' キーイベント
    ''' </summary>
    Private Sub FRM_M33_004_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Close()
            Case Keys.F5
                e.Handled = True
                If btnOk.Enabled Then
                    ' F5 takes the same path as the OK button, but only after a check has passed.
                    btnOk_Click(Nothing, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Escape and Cancel close without setting DialogResult to OK, so the caller does not see an OK
    ''' result.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Any edit to the code needs a new check with Enter before OK.
    ''' </summary>
    Private Sub txtNewChokusoCd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewChokusoCd.TextChanged
        btnOk.Enabled = False
    End Sub

End Class
