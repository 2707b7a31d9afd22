''' <summary>
''' A dialog that takes a new supplier code, checks it on each key press and again on Enter, and
''' closes with DialogResult.OK only after Enter accepts a code. Any edit disables OK again, so OK
''' and F5 confirm only the value that Enter last accepted. Escape and Cancel close without setting
''' a result.
''' </summary>
Public Class FRM_M42_004

    Private Sub FRM_M42_004_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '初期処理
        lblSetumei.Text = ""
        ' OK stays disabled until Enter accepts a code.
        btnOk.Enabled = False
    End Sub

    ''' <summary>
    ''' 仕入先コードKeyDownイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtNewTokskCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNewSirskCd.KeyDown
        Dim strTmpMsg As String = ""
        Dim res As Integer

        Try

            ' The check runs on every key press, before the key is looked at. Any negative result
            ' ends the handler here, and only -100 changes the label.
            res = m_clsSirsk.CheckCd_Lower(txtNewSirskCd.Text, strTmpMsg)
            If res < 0 Then
                'エラーの場合
                If res = -100 Then
                    lblSetumei.Text = "この仕入先コードは既に登録されています。"
                    btnOk.Enabled = False
                End If
                Exit Sub
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    txtNewSirskCd.CdCheck()

                    ' An empty text after CdCheck is the accepted case, and the code is then
                    ' restored from m_PreCheckCd.
                    If txtNewSirskCd.Text = "" Then
                        ' Assigning Text raises TextChanged, which disables OK, so OK must be
                        ' enabled after this assignment, not before it.
                        txtNewSirskCd.Text = txtNewSirskCd.m_PreCheckCd
                        lblSetumei.Text = ""
                        btnOk.Enabled = True
                        Me.ActiveControl = btnOk
                    Else
                        ''仕入先コード存在チェック
                        lblSetumei.Text = "この仕入先コードは既に登録されています。"
                        btnOk.Enabled = False
                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 is this handler, so the message names this form's type and this method.
            strTmpMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Any non-empty strTmpMsg is shown, whether it was set in the catch block or left by
            ' the check call.
            If strTmpMsg <> "" Then
                MessageBox.Show(strTmpMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面KeyDownイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_M42_004_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Me.Close()
            Case Keys.F5
                e.Handled = True
                ' F5 confirms only after an accepted Enter with no later edit.
                If btnOk.Enabled Then
                    btnOk_Click(Nothing, Nothing)
                End If
        End Select
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        '処理終了
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtNewSirskCd_TextChanged(sender As Object, e As EventArgs) Handles txtNewSirskCd.TextChanged
        ' Any edit invalidates the code last accepted by Enter.
        btnOk.Enabled = False
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
