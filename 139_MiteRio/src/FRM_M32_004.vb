' Lets the user enter a new customer code and closes with DialogResult OK only once the code
' passes the checks. Enter in the code box runs CheckCd_Lower and then CdCheck, and enables the OK
' button only on success. Any text change disables the button again, so OK and F5 depend on the
' latest Enter check. The OK click repeats the CdCheck step before setting DialogResult, and
' errors from either path are collected in sErr and shown by Finally.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Public Class FRM_M32_004

    Private Sub FRM_M32_004_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '初期表示

        Me.lblSetumei.Text = ""
        ' Starts disabled so nothing can be confirmed before a code has gone through the Enter
        ' check.
        Me.btnOk.Enabled = False

    End Sub

    Private Sub txtNewTokskCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNewTokskCd.KeyDown
        'KeyDownイベント
        Dim sErr As String = ""
        Dim iRet As Integer

        Try
            Select Case e.KeyCode
                Case Keys.Enter  'Enter
                    'Enter動作

                    e.Handled = True

                    '入力チェック
                    iRet = MDL_M32_Main.m_clsToksk.CheckCd_Lower(Me.txtNewTokskCd.Text, sErr)
                    ' Only -100 updates the label; any negative result disables the button,
                    ' and any text put in sErr is shown by Finally.
                    If iRet < 0 Then
                        Me.btnOk.Enabled = False
                        If iRet = -100 Then
                            '登録済み
                            Me.lblSetumei.Text = "この得意先コードは既に登録されています。"
                        End If
                        Exit Sub
                    End If

                    'コードチェック（0詰め）
                    Me.txtNewTokskCd.CdCheck()

                    If Me.txtNewTokskCd.Text = "" Then
                        'データなし（OK）

                        Me.txtNewTokskCd.Text = Me.txtNewTokskCd.m_PreCheckCd

                        Me.lblSetumei.Text = ""
                        Me.btnOk.Enabled = True

                        Me.ActiveControl = Me.btnOk
                    Else
                        '登録済み

                        Me.lblSetumei.Text = "この得意先コードは既に登録されています。"
                        Me.btnOk.Enabled = False
                    End If

            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler, so the message names this form's type
            ' and the method where the exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If sErr <> "" Then
                MessageBox.Show(sErr, "得意先登録", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub FRM_M32_004_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '[F5:確定]ボタン、[Escape:入力取消]ボタン

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True

                ' Closes without setting DialogResult to OK, so the dialog does not report the
                ' entry as confirmed.
                Me.Close()

            Case Keys.F5
                e.Handled = True

                ' F5 acts like the button, so it only confirms when the button is enabled.
                If Me.btnOk.Enabled Then
                    ' The handler reads neither sender nor e, so passing Nothing is enough.
                    btnOk_Click(Nothing, Nothing)
                End If

        End Select

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        'ＯＫ処理
        Dim sErr As String = ""

        Try
            '入力チェック
            'コードチェック（0詰め）
            Me.txtNewTokskCd.CdCheck()

            '同じコードのデータが有るか？無ければ処理を続行
            If Me.txtNewTokskCd.Text = "" Then
                'データなし（OK）

                Me.txtNewTokskCd.Text = Me.txtNewTokskCd.m_PreCheckCd

                Me.lblSetumei.Text = ""
                Me.btnOk.Enabled = True

                Me.ActiveControl = Me.btnOk
            Else
                '登録済み
                Me.lblSetumei.Text = "この得意先コードは既に登録されています。"
                Me.btnOk.Enabled = False

                ' Unlike the Enter path, this path also fills sErr when the code is already
                ' registered, so Finally shows the label text in a message box after Exit Sub.
                sErr = Me.lblSetumei.Text
                Exit Sub
            End If

            ' Reached only when CdCheck left Text empty and m_PreCheckCd was put back, so the box
            ' holds the restored code when the dialog closes.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If sErr <> "" Then
                MessageBox.Show(sErr, "得意先登録", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub txtNewTokskCd_TextChanged(sender As Object, e As EventArgs) Handles txtNewTokskCd.TextChanged
        ' An edited code must pass the Enter check again before OK or F5 confirms it.
        Me.btnOk.Enabled = False
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        '取消し処理

        Me.Close()

    End Sub


End Class
