' A modal dialog that collects a new tax category code and name. The constructor clears both boxes
' and focuses the code box. If that setup throws, it shows the error and sets DialogResult to
' Abort. OK or F5 runs FncErrCheck, which blocks until both boxes hold non-space text. Only then
' does the dialog log the entry, store the trimmed values in the public fields and close with
' DialogResult OK. Escape or Cancel closes without setting them, so a caller should read the
' fields only after an OK result.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Public Class AddTaxCategoryForm
    ''' <summary>
    ''' Filled only on a successful OK, with surrounding spaces trimmed. It stays Nothing when the
    ''' dialog is cancelled.
    ''' </summary>
    Public m_Add_KazeiCd As String
    Public m_Add_KazeiNm As String

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim msg As String = ""

        Try
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '***** 初期表示 *****
            Me.txtKazei.Text = ""
            Me.txtKazeiNm.Text = ""
            Me.ActiveControl = Me.txtKazei

        Catch ex As System.Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If Not msg = "" Then
                Call MessageBox.Show(msg, C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                ' Abort is set before the form is ever shown, so whoever creates the dialog can
                ' check DialogResult and skip showing a half-initialised form.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '---------------------------------------
    'キー制御
    '---------------------------------------
    Private Sub FRM_M02_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Me.Enabled = False Then Exit Sub '他の操作が入った場合は処理中の何もしない

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' Nothing is passed for sender and e because neither handler reads its arguments.
                Call btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                ' F5 takes the same path as the OK button, so it cannot skip validation.
                Call btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    '---------------------------------------
    '戻る
    '---------------------------------------
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim msg As String = ""

        Try
            '入力チェック
            If FncErrCheck() < 0 Then Exit Sub

            ' The log line records the text as typed, while the stored fields below are trimmed.
            Call FK01_WriteOpeLog("登録", "課税区分コードの新規登録" & " : " & Me.txtKazei.Text & " " & Me.txtKazeiNm.Text)
            Me.m_Add_KazeiCd = Me.txtKazei.Text.Trim
            Me.m_Add_KazeiNm = Me.txtKazeiNm.Text.Trim
            ' DialogResult is set before Close so that ShowDialog returns OK. Cancel closes
            ' without setting it.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As System.Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If Not msg = "" Then
                Call MessageBox.Show(msg, C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    '---------------------------------------
    ' ｴﾗｰﾁｪｯｸ
    '---------------------------------------
    Private Function FncErrCheck() As Integer
        Dim msg As String = ""
        ' Stays -255 unless both boxes hold more than spaces. Exit Try skips the message, but Finally
        ' still runs.
        Dim intRet As Integer = -255

        Try
            ' The code box is checked before the name box, so only the first empty field is
            ' reported and focused. For example, if both are blank, the code message is shown and
            ' the code box gets focus.
            If Me.txtKazei.Text.Trim = "" Then
                Me.ActiveControl = Me.txtKazei
                msg = "課税区分ｺｰﾄﾞを入力してください"
            ElseIf Me.txtKazeiNm.Text.Trim = "" Then
                Me.ActiveControl = Me.txtKazeiNm
                msg = "課税区分名を入力してください"
            Else
                intRet = 0
                Exit Try
            End If
            ' This is reached only for an empty field. msg is cleared afterwards so the Finally
            ' block does not show the same message a second time.
            MessageBox.Show(msg, C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            msg = ""
        Catch ex As System.Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If Not msg = "" Then
                Call MessageBox.Show(msg, C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns 0 when valid, or -255 when a field is empty or an exception occurred.
        ' btnOk_Click treats any negative value as a failure.
        Return intRet
    End Function

End Class
